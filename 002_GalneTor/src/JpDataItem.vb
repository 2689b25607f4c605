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
        Dim kelas As JpKelasItem = JpKelasItem.Reguler
        If TypeOf items Is JpItemID Then
            kelas = JpKelasItem.ItemID
        ElseIf TypeOf items Is JpItemCode Then
            kelas = JpKelasItem.ItemCode
        ElseIf TypeOf items Is JpPasswordData Then
            kelas = JpKelasItem.ItemPassword
        ElseIf TypeOf items Is JpAdaptifItem Then
            kelas = JpKelasItem.AdaptifItem
        ElseIf TypeOf items Is JpListCollection Then
            kelas = JpKelasItem.ListCollection
        ElseIf TypeOf items Is JpDistinctCollection Then
            kelas = JpKelasItem.DistinctCollection
        ElseIf TypeOf items Is JpDatasourceCollection Then
            kelas = JpKelasItem.DatasourceCollection
        End If
        Return New JpDataItem With {.NamaItem = namaItem, .KelasItem = kelas, .Items = items, .Style = style, .Required = required, .Unique = unique, .Filter = filter, .Focus = focus, .NilaiAwal = nilaiAwal}
    End Function
End Class

Public Class JpListCollection
    Public Items As Object()
    Public Sub New(ByVal items As Object())
        Me.Items = items
    End Sub
End Class

''' <summary>
''' Pilihan dari nilai yang sudah ada di kolom itu; Filter adalah SQL sesudah "from tabel".
''' </summary>
Public Class JpDistinctCollection
    Public Filter As String = ""
End Class

''' <summary>
''' Pilihan dari Datasource; bila FuncAdd diisi, tombol "+" di samping pilihan menjalankannya
''' dan pilihan diisi ulang dari sumber yang dikembalikannya.
''' </summary>
Public Class JpDatasourceCollection
    Public Datasource As Object
    Public DisplayMember As String
    Public FuncAdd As Func(Of Object)
    Public ComboBox As ComboBox
    Public WithEvents BtnAdd As New Button

    Private Sub BtnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAdd.Click
        Dim baru As Object = FuncAdd.Invoke()
        If baru IsNot Nothing Then Datasource = baru
        ComboBox.DataSource = Nothing
        ComboBox.DataSource = Datasource
        ComboBox.DisplayMember = DisplayMember
    End Sub
End Class

''' <summary>
''' Isian kata sandi: MinLength, kotak ulangi (ReType, RePassword) dan Encrypt lewat
''' JpGenerator.TulisKode2.
''' </summary>
Public Class JpPasswordData
    Public PasswordChar As String = ""
    Public MinLength As Integer
    Public ReType As Boolean
    Public RePassword As New TextBox With {.UseSystemPasswordChar = True}
    Public Encrypt As Boolean
End Class

''' <summary>
''' Kode otomatis: tampil "OTOMATIS" sampai disimpan, lalu diisi kode berikutnya dari
''' JpDatabase.Notis (Prefix dan Digit angka).
''' </summary>
Public Class JpItemCode
    Public textbox As New TextBox
    Public Prefix As String = ""
    Public Digit As Integer = 4
    Public Function GetCode(ByVal database As JpDatabase, ByVal table As String, ByVal column As String) As String
        Return database.Notis(table, column, Prefix, Digit)
    End Function
End Class

''' <summary>
''' Nomor berikutnya dari kolom itu.
''' </summary>
Public Class JpItemID
    Public Function GetID(ByVal database As JpDatabase, ByVal table As String, ByVal column As String) As String
        Dim dt As DataTable = database.GetDatatable(String.Format("select ifnull(max(`{0}`),0)+1 as id from `{1}`", column, table), True)
        Return dt.Rows(0)("id").ToString
    End Function
End Class

''' <summary>
''' Isian dari beberapa bagian yang disimpan digabung dengan "|": tiap baris Rows satu bagian,
''' labelnya di kolom Name dan jenisnya ("Text", "Number" atau "List") di kolom Type.
''' </summary>
Public Class JpAdaptifItem
    Public Name As String
    Public Type As String
    Public Rows As DataRowCollection
End Class
