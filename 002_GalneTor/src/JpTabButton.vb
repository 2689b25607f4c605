' Draws a button as a tab with rounded top corners, where selecting one tab clears the selection
' on its sibling tabs in the same parent. Mouse events set a hover, leave, click or up state, and
' changes to that state or to IsSelected trigger a repaint. OnPaint picks colours from both and
' draws an unselected tab 8 pixels lower, so the selected one stands taller. A tab selects itself
' whenever it gets a parent.
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Public Class JpTabButton
    Inherits Button

    Private _isSelected As Boolean = False
    Private Status As MyStatus = MyStatus.Leave

    Public Sub New()
        ' UserPaint and ResizeRedraw send all drawing through OnPaint, including after each
        ' resize.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        DoubleBuffered = True
        Cursor = Cursors.Hand
    End Sub

    Private Sub Deselect()
        If Parent Is Nothing Then
            Return
        End If
        ' Siblings of the exact type are deselected, whatever their Name.
        For Each ctrl As Control In Parent.Controls
            If ctrl.[GetType]() Is [GetType]() Then
                Dim item As JpTabButton = CType(ctrl, JpTabButton)
                If item IsNot Me Then
                    item.IsSelected = False
                End If
            End If
        Next
    End Sub

    Public Property IsSelected() As Boolean
        Get
            Return _isSelected
        End Get
        Set(value As Boolean)
            ' Only a true value clears the siblings; setting false affects just this tab.
            _isSelected = value
            If value = True Then
                Deselect()
            End If
            Invalidate()
        End Set
    End Property

    Public Sub SelectItem()
        IsSelected = True
    End Sub

    Protected Overrides Sub OnMouseEnter(e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        Status = MyStatus.Hover
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        Status = MyStatus.Leave
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(mevent As MouseEventArgs)
        MyBase.OnMouseDown(mevent)
        If mevent.Button <> MouseButtons.Left Then
            Return
        End If
        ' Click falls to the Else branch in OnPaint, so while pressed the tab shows its selected
        ' or unselected colour rather than the highlight.
        Status = MyStatus.Click
        SelectItem()
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(mevent As MouseEventArgs)
        MyBase.OnMouseUp(mevent)
        ' Up keeps the highlight colour after release until the mouse leaves.
        Status = MyStatus.Up
        Invalidate()
    End Sub


    Public Property CornerRadius() As Integer = 10

    Protected Overrides Sub OnPaint(pevent As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pevent)
        ' Drawing goes to a bitmap cleared to the parent's back colour, so the area outside the
        ' rounded shape matches the parent.
        Dim bm As New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(bm)
        g.Clear(Parent.BackColor)

        Dim gph As New GraphicsPath()
        Dim mBackColor As Color
        Dim mForeColor As Color
        Dim yTop As Integer = If(IsSelected, 0, 8)
        'If selected then 0 else 8
        Dim xTopLeft As Integer = 0
        Dim xBottomRight As Integer = Width
        Dim yBottomRight As Integer = Height

        Select Case Status
            Case MyStatus.Up
                mBackColor = Color.FromKnownColor(KnownColor.MenuHighlight)
                mForeColor = Color.White

            Case MyStatus.Hover
                mBackColor = Color.FromKnownColor(KnownColor.MenuHighlight)
                mForeColor = Color.White

            Case Else

                If IsSelected Then
                    mBackColor = Color.FromArgb(43, 87, 154)
                    mForeColor = Color.White

                Else
                    mBackColor = Color.SteelBlue
                    mForeColor = Color.White

                End If

        End Select

        ' Arcs of CornerRadius size round the two top corners from yTop. The right and bottom
        ' lines follow, and CloseAllFigures draws the left edge back to the first arc.
        gph.AddArc(xTopLeft, yTop, CornerRadius, CornerRadius, 180, 90)

        gph.AddArc(xBottomRight - CornerRadius, yTop, CornerRadius, CornerRadius, 270, 90)

        gph.AddLine(xBottomRight, CornerRadius, xBottomRight, yBottomRight)
        gph.AddLine(xBottomRight, yBottomRight, xTopLeft, yBottomRight)

        gph.CloseAllFigures()

        g.SmoothingMode = SmoothingMode.HighQuality

        Dim backBrush As New SolidBrush(mBackColor), foreBrush As New SolidBrush(mForeColor)
        g.FillPath(backBrush, gph)

        ' Text is centred and pushed down by half of yTop to stay centred in the lowered shape:
        ' height 30 and text height 14 put it at 8 when selected and 12 when not.
        g.DrawString(Text, Font, foreBrush,
                     CSng((Width / 2) - (GetTextSize().Width / 2)),
                     CSng(Height / 2 - GetTextSize().Height / 2 + yTop / 2))

        pevent.Graphics.DrawImage(bm, 0, 0)
        backBrush.Dispose()
        foreBrush.Dispose()
        gph.Dispose()
        bm.Dispose()
        g.Dispose()
    End Sub

    Private Function GetTextSize() As Size
        Return TextRenderer.MeasureText(Text, Font)
    End Function

    Private Enum MyStatus
        Hover
        Leave
        Click
        Up

    End Enum

    ''When added by other code (not the toolbox)
    Private Sub JpTabButton_ParentChanged(sender As Object, e As System.EventArgs) Handles Me.ParentChanged
        ' Because each new tab selects itself and clears the others, the last tab added to a
        ' parent ends up selected.
        If Parent IsNot Nothing Then
            SelectItem()
        End If

    End Sub

End Class
