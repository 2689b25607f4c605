Public Class JpTabDatagrid

    ''' <summary>
    ''' Child controls exist only after InitializeComponent, so use them after this call.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
