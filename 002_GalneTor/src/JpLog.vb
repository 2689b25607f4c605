''' <summary>
''' Keeps an in-memory name/value store in a shared DataTable. Shared initializers create dtLog
''' before mLog, so mLog's constructor can add the two columns once; later instances see the columns
''' and skip that step. Values are read and written through the indexed Log property.
''' </summary>
Public Class JpLog
    Friend Shared dtLog As New DataTable
    Friend Shared mLog As New JpLog
    Public Sub New()
        If dtLog.Columns.Count = 0 Then
            dtLog.Columns.Add("nama_log")
            dtLog.Columns.Add("nilai")
        End If
    End Sub

    ''' <summary>
    ''' Read/Write a log value
    ''' </summary>
    ''' <param name="NamaLog">Log name</param>
    Public Shared Property Log(ByVal NamaLog As String) As String
        Get
            ' Reads return Nothing until JpStartUp.mSetting is set; writes have no such check.
            If JpStartUp.mSetting Is Nothing Then Return Nothing
            ' Single quotes are doubled to fit the DataTable.Select filter syntax.
            Dim dr() As DataRow = dtLog.Select("nama_log='" & Replace(NamaLog, "'", "''") & "'")
            If dr.Length = 0 OrElse IsDBNull(dr(0)!nilai) Then Return Nothing
            Return dr(0)!nilai
        End Get
        Set(ByVal value As String)
            Dim dr() As DataRow = dtLog.Select("nama_log='" & Replace(NamaLog, "'", "''") & "'")
            ' The first write adds a row; later writes change the first matching row.
            If dr.Length = 0 Then dtLog.Rows.Add(NamaLog, value) Else dr(0)!nilai = value
        End Set
    End Property
    ''' <summary>
    ''' The parameterless overload returns the shared instance, so callers can write
    ''' JpLog.Log.Clear().
    ''' </summary>
    Public Shared ReadOnly Property Log() As JpLog
        Get
            Return mLog
        End Get
    End Property

    Public Sub Clear()
        dtLog.Rows.Clear()
    End Sub
End Class
