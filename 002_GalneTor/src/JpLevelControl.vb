''' <summary>
''' Collapsible tree node for the access-level screen: a checkbox header docked on top and a child
''' panel filling the rest, visible only while checked. Height is recomputed from the header and
''' visible children when checking changes or children are added or removed. The new height is
''' passed up through MenuParent so every ancestor resizes too. ChildName colours and indents the
''' node from its parent's background, so it must be set after the node has a parent.
''' </summary>
Friend Class JpLevelControl : Inherits Panel

    Private WithEvents mCheckBox As Windows.Forms.CheckBox
    Private WithEvents mPanel As Windows.Forms.Panel

    Public MenuParent As JpLevelControl

    Public Event CheckedChanged()
    Public Event ChildNameChanged()

    Public NamaMenu As String

    Public ReadOnly Property Child() As Panel
        Get
            Return Me.mPanel
        End Get
    End Property

    Private mChildName As String
    Public Property ChildName() As String
        Get
            Return mChildName
        End Get
        Set(ByVal value As String)
            Me.mChildName = value
            RaiseEvent ChildNameChanged()
        End Set
    End Property

    Public Property Checked() As Boolean
        Get
            Return Me.mCheckBox.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.mCheckBox.Checked = value
        End Set
    End Property

    Public Sub New(ByVal mMainParent As Panel)
        Me.mCheckBox = New Windows.Forms.CheckBox()
        Me.mPanel = New Windows.Forms.Panel()

        Me.Dock = DockStyle.Top

        Me.Controls.Add(Me.mCheckBox)
        Me.Controls.Add(Me.mPanel)

        With Me.mCheckBox
            .Dock = DockStyle.Top
            ' Docking is laid out from the back of the z-order, so sending the checkbox back gives
            ' it the top edge above the fill panel.
            .SendToBack()
            .ForeColor = Color.White
            .Padding = New Padding(10, 5, 5, 5)
            .Font = New Font(.Font.FontFamily, 10)
            .AutoSize = True
            .Height = 20
            ' Each new node adds its header height to the outer panel's scroll height and keeps
            ' the scroll width 200 pixels under that panel's width.
            mMainParent.AutoScrollMinSize = New Size(mMainParent.Width - 200, mMainParent.AutoScrollMinSize.Height + .Height)
        End With

        With Me.mPanel
            .Dock = DockStyle.Fill
            .BringToFront()
            .Visible = True
        End With

        Me.ResizeControl()

    End Sub


    Sub ResizeControl()
        Dim Height As Integer = mCheckBox.Height
        ' Children count only while expanded; an unchecked node is just its header.
        If mCheckBox.Checked And mPanel.Controls.Count > 0 Then
            For Each x As Control In mPanel.Controls
                If x.Visible Then Height += x.Height
            Next
        End If

        Me.Height = Height


        ' Recomputes each ancestor in turn, up to the first node without a MenuParent.
        If Me.MenuParent IsNot Nothing Then
            Me.MenuParent.ResizeControl()
        End If


    End Sub


    Private Sub JpLevelControl_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        If Me.Parent IsNot Nothing Then
            ' Brought to the front so that it docks last among Top-docked siblings and appears
            ' below nodes added earlier.
            Me.BringToFront()
        End If
    End Sub

    Private Sub mCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mCheckBox.CheckedChanged
        mPanel.Visible = mCheckBox.Checked
        ResizeControl()
        RaiseEvent CheckedChanged()
    End Sub

    Private Sub JpLevelControl_ChildNameChanged() Handles Me.ChildNameChanged
        If ChildName = "root" Then
            mCheckBox.BackColor = Color.FromArgb(43, 87, 154)
            mPanel.BackColor = Color.DimGray
        Else
            ' Each nesting level steps one shade lighter and indents 50 pixels more. For example,
            ' inside a root's DimGray panel the header turns DimGray, its panel Gray, with 50 left
            ' padding. A parent colour outside these four leaves the node unchanged.
            Select Case Me.Parent.BackColor
                Case Color.DimGray
                    mCheckBox.BackColor = Color.DimGray
                    mPanel.BackColor = Color.Gray
                    mCheckBox.Padding = New Padding(50, 10, 10, 10)

                Case Color.Gray
                    mCheckBox.BackColor = Color.Gray
                    mPanel.BackColor = Color.DarkGray
                    mCheckBox.Padding = New Padding(100, 10, 10, 10)

                Case Color.DarkGray
                    mCheckBox.BackColor = Color.DarkGray
                    mPanel.BackColor = Color.Silver
                    mCheckBox.Padding = New Padding(150, 10, 10, 10)

                Case Color.Silver
                    mCheckBox.BackColor = Color.Silver
                    mPanel.BackColor = Color.Gainsboro
                    mCheckBox.Padding = New Padding(200, 10, 10, 10)
            End Select


        End If
    End Sub

    Private Sub mPanel_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles mPanel.ControlAdded
        ResizeControl()
    End Sub

    Private Sub mPanel_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles mPanel.ControlRemoved
        ResizeControl()
    End Sub

    Private Sub JpLevelControl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        ' Mirrors the control's Text onto the checkbox caption.
        mCheckBox.Text = Me.Text
    End Sub
End Class
