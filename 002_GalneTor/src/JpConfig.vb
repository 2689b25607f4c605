Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

''' <summary>
''' Marked serializable so BinaryFormatter can write the whole instance, including both lists, to
''' config.bin.
''' </summary>
<Serializable()> Public Class JpConfig

    ''' <summary>
    ''' ListKey and ListObject are parallel: the value for ListKey(i) is ListObject(i), so both must
    ''' always be added to and indexed together.
    ''' </summary>
    Friend ListKey As New List(Of String)
    Friend ListObject As New List(Of Object)

    Friend Shared Database As JpDatabase
    Private Shared Konfig As New JpConfig
    Friend Shared HasLoad As Boolean = False

    Private Shared mKonfig As New JpConfigDb()
    ''' <summary>
    ''' Digunakan untuk menampilkan form pengaturan konfigurasi database 
    ''' </summary>
    ''' <param name="db">Objek database</param>
    Public Shared ReadOnly Property Config(ByVal db As JpDatabase) As JpConfigDb
        Get
            ' Stores db in the shared Database field and returns the one shared JpConfigDb
            ' instance, leaving IsNew as it was.
            Database = db
            Return mKonfig
        End Get
    End Property

    ''' <summary>
    ''' Lookup ignores case because every key is lower-cased: setting Config("Printer") and reading
    ''' Config("PRINTER") both use "printer". An unknown name reads as Nothing.
    ''' </summary>
    Public Shared Property Config(ByVal configName As String) As Object
        Get
            LoadBin()
            If Konfig.ListKey.Contains(configName.ToLower) Then
                Return Konfig.ListObject(Konfig.ListKey.IndexOf(configName.ToLower))
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Object)
            LoadBin()
            If Konfig.ListKey.Contains(configName.ToLower) Then
                Konfig.ListObject(Konfig.ListKey.IndexOf(configName.ToLower)) = value
            Else
                Konfig.ListKey.Add(configName.ToLower)
                Konfig.ListObject.Add(value)
            End If
            ' Every set rewrites config.bin in the working directory with the whole store, and
            ' FileMode.Create truncates the previous file.
            SaveBin()
        End Set
    End Property

    Public Sub New()
        LoadBin()
    End Sub

    Public Shared WriteOnly Property NewConfig(ByVal configName As String) As Object
        Set(ByVal value As Object)
            ' The value is added only when the name is absent, so an existing value is never
            ' overwritten. Nothing is saved here; the value reaches the file the next time a
            ' Config value is set.
            LoadBin()
            If Not Konfig.ListKey.Contains(configName.ToLower) Then
                Konfig.ListKey.Add(configName.ToLower)
                Konfig.ListObject.Add(value)
            End If
        End Set
    End Property

    Public Shared ReadOnly Property NewConfig(ByVal db As JpDatabase) As JpConfigDb
        Get
            Database = db
            ' Returns the same shared instance as Config(db), but flagged as new.
            mKonfig.IsNew = True
            Return mKonfig
        End Get
    End Property


    Private Shared Sub LoadBin()
        Try
            If HasLoad Then Exit Sub
            ' The flag is set before the read is attempted, so a missing or unreadable file is
            ' tried only once and the error is swallowed.
            HasLoad = True
            Dim formatter As New BinaryFormatter
            Using SerializationStream As Stream = New FileStream("config.bin", FileMode.Open, FileAccess.Read, FileShare.None)
                Konfig = CType(formatter.Deserialize(SerializationStream), JpConfig)
            End Using
        Catch ex As Exception

        End Try
    End Sub

    Private Shared Sub SaveBin()
        Dim formatter As New BinaryFormatter
        Dim SerializationStream As Stream = New FileStream("config.bin", FileMode.Create, FileAccess.Write, FileShare.None)
        formatter.Serialize(SerializationStream, Konfig)
        SerializationStream.Close()
    End Sub
End Class
