''' <summary>
''' Meminta password administrator database sebelum database dihapus.
''' </summary>
Friend Class frmInputPassword
    Inherits Form
    Private Database As JpDatabase

    Public Sub New(ByVal database As JpDatabase)
        Me.Database = database
    End Sub
End Class
