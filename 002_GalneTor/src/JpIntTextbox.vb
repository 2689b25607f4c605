''' <summary>
''' Numeric text box that filters keystrokes to digits, one minus and one comma. It reformats on
''' every change, treating '.' as the group separator and ',' as the decimal mark. Leave reformats
''' with negatives in parentheses, and Value returns the text without group dots.
''' </summary>
Public Class JpIntTextbox : Inherits TextBox
    Sub New()
        Me.Text = 0
    End Sub

    Dim DecDig As Integer = 0


    Private Sub JpIntTextbox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) <> 8 Then         'backspace angke 8
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Or Asc(e.KeyChar) = 44 Then
                If e.KeyChar <> "-" And e.KeyChar <> "," Then  'accept minus
                    e.Handled = True        'not a number reject input
                Else
                    ' A second minus strips every minus already present and is itself swallowed,
                    ' so it toggles the sign off.
                    If e.KeyChar = "-" And Len(Me.Text) <> Len(Replace(Me.Text, "-", "")) Then
                        Me.Text = Replace(Me.Text, "-", "")            'but only one
                        e.Handled = True
                    ElseIf e.KeyChar = "," Then
                        If Len(Me.Text) <> Len(Replace(Me.Text, ",", "")) Then
                            e.Handled = True
                        End If
                    Else
                        Me.SelectionStart = Len(Me.Text)
                    End If
                End If
            End If
        End If

        ' Ctrl+A arrives as character 1. It is already rejected above as a non-digit, and here it
        ' selects all.
        If Asc(e.KeyChar) = 1 Then
            sender.SelectAll()
            e.Handled = True
        End If


    End Sub

    Private Sub JpIntTextbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        Try

            If Me.Text = "" Then
                Me.Text = 0
            End If
            DecDig = 0
            Try
                ' Decimals are counted after the comma once group dots are removed: "1.234,56"
                ' gives 2. With no comma, index 1 fails and DecDig stays 0; the count is capped at
                ' 3.
                DecDig = Split(Replace(sender.Text, ".", ""), ",")(1).Length
                If DecDig > 3 Then DecDig = 3
            Catch ex As Exception
            End Try

            'menangani inputan penujuk desimal ","
            If Microsoft.VisualBasic.Right(Me.Text, 1) <> "," Then
                ' Skipped while the text ends in a comma, so the comma survives until decimals are
                ' typed.
                Me.Text = FormatNumber(Replace(Me.Text, ".", ""), DecDig, True, False, True)
            End If
            Me.SelectionStart = Len(Me.Text)

        Catch
            Me.Text = 0
        End Try


    End Sub


    Private Sub JpIntTextbox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Enter Then
            sender.SelectAll()
        End If

    End Sub

    Private Sub JpIntTextbox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

        Try
            ' Same format as while typing, except negative numbers are shown in parentheses.
            Me.Text = FormatNumber(Replace(Me.Text, ".", ""), DecDig, True, True, True)
        Catch
        End Try

    End Sub


    Public ReadOnly Property Value() As String
        Get
            Return Replace(Me.Text, ".", "")
        End Get
    End Property
End Class
