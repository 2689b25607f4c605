''' <summary>
''' Satu isian pada form JpDataInput.
''' </summary>
Public Class JpDataItem
    Public Enum JpKelasItem
        Reguler
        ItemID
        ItemCode
        ItemPassword
        AdaptifItem
        ListCollection
        DistinctCollection
        DatasourceCollection
    End Enum

    Public Enum JpJenisItem
        StringData
        NumberData
        AccountingData
    End Enum

    Public Enum JpUnique
        NoUnique
        Unique
        Prompt
    End Enum

    Public NamaItem As String
    Public KelasItem As JpKelasItem
    Public JenisItem As JpJenisItem
    Public Items As Object
    Public Style As ComboBoxStyle
    Public Required As Boolean
    Public Unique As JpUnique
    Public Filter As String = ""
    Public Focus As Boolean
    Public NilaiAwal As Object

    Public Shared Function CreateItem(ByVal namaItem As String, ByVal jenisItem As JpJenisItem, ByVal required As Boolean, ByVal unique As JpUnique, ByVal filter As String, ByVal focus As Boolean, ByVal nilaiAwal As Object) As JpDataItem
        Return New JpDataItem With {.NamaItem = namaItem, .KelasItem = JpKelasItem.Reguler, .JenisItem = jenisItem, .Required = required, .Unique = unique, .Filter = filter, .Focus = focus, .NilaiAwal = nilaiAwal}
    End Function

    Public Shared Function CreateItem(ByVal namaItem As String, ByVal items As Object, ByVal style As ComboBoxStyle, ByVal required As Boolean, ByVal unique As JpUnique, ByVal filter As String, ByVal focus As Boolean, ByVal nilaiAwal As Object) As JpDataItem
        Return New JpDataItem With {.NamaItem = namaItem, .Items = items, .Style = style, .Required = required, .Unique = unique, .Filter = filter, .Focus = focus, .NilaiAwal = nilaiAwal}
    End Function
End Class

Public Class JpListCollection
    Public Items As Object()
    Public Sub New(ByVal items As Object())
        Me.Items = items
    End Sub
End Class

Public Class JpDistinctCollection
    Public Filter As String = ""
End Class

Public Class JpDatasourceCollection
    Public Datasource As Object
    Public DisplayMember As String
    Public FuncAdd As Action
    Public ComboBox As ComboBox
    Public BtnAdd As New Button
End Class

Public Class JpPasswordData
    Public PasswordChar As String = ""
    Public MinLength As Integer
    Public ReType As Boolean
    Public RePassword As New TextBox
    Public Encrypt As Boolean
End Class

Public Class JpItemCode
    Public textbox As New TextBox
    Public Function GetCode(ByVal database As JpDatabase, ByVal table As String, ByVal column As String) As String
        Return ""
    End Function
End Class

Public Class JpItemID
    Public Function GetID(ByVal database As JpDatabase, ByVal table As String, ByVal column As String) As String
        Return ""
    End Function
End Class

Public Class JpAdaptifItem
    Public Name As String
    Public Type As String
    Public Rows As DataRowCollection
End Class
