''' <summary>
''' Holds an application's identity, trial-store details, version label, website and banner as
''' public fields with defaults. The only logic is the cap on the active period.
''' </summary>
Public Class JpInfoApp
    Public IdAplikasi As String = "JP0000"
    Public NamaAplikasi As String = "Kasir Anda"
    Public IdAktifasi As String = "A"
    Public NamaTokoTrial As String = "Toko Welnovex Mart"
    Public AlamatTokoTrial As String = "Jl. Contoh No. 1, Kota Contoh"
    Private mMasaAktif As Integer = 30
    Public Versi As String = "Basic"
    Public Website As String = "www.toko-contoh.example"

    Public Property MasaAktif() As Integer
        Get
            Return Me.mMasaAktif
        End Get
        Set(ByVal value As Integer)
            ' Only the upper bound is enforced: 45 is stored as 30, while lower values, even
            ' negative ones, are kept.
            If value > 30 Then
                value = 30
            End If
            Me.mMasaAktif = value
        End Set
    End Property

    Public Banner As Image
End Class
