''' <summary>
''' Gambar kecil di samping teks tombol.
''' </summary>
Public Class JpBtnImg
    Public Button As Button
    Public Image As Image

    Public Sub New(ByVal button As Button, ByVal image As Image)
        Me.Button = button
        Me.Image = image
    End Sub

    ''' <summary>
    ''' Each button gets its image at the left, and the image is set to sit before the text.
    ''' </summary>
    Public Shared Sub SetBtnImg(ByVal ParamArray items As JpBtnImg())
        For Each b In items
            With b.Button
                .Image = b.Image
                .ImageAlign = ContentAlignment.MiddleLeft
                .TextImageRelation = TextImageRelation.ImageBeforeText
            End With
        Next
    End Sub
End Class
