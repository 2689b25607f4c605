' Seeds the shared configuration and supplies the settings type the printing forms use. Mulai
' always writes the image, number and name-list defaults. It then creates a clsSetting for cetak1,
' cetak2 and cetak3 only when Config returns Nothing for that key, and loads each entry into a
' module field. clsSetting holds paper and label sizes, margins and grid counts. Its DisplayName
' and Category attributes group the properties in property browsers such as PropertyGrid.
Imports GalneTor
Imports GalneTor.JpControl
Imports GalneTor.JpConfig
Imports System.ComponentModel
Module mdlMain
    Sub Mulai()
        ' These keys are written on every call, unlike the cetak entries below, which are kept
        ' once they exist.
        NewConfig("img") = My.Resources.images
        NewConfig("img2") = My.Resources.images
        NewConfig("jc1") = 30
        NewConfig("jc2") = 30
        ' The list has a duplicate, RISKA, which is kept. Join then puts one name per line.
        Dim lst = "SUSANTO;SUSANTI;PURNOMO;PURWATI;SUPONO;SUPINI;SUPRAPTO;SUPARTI;HANDOKO;HENDRO;TOMI;ARGA;BUDI;SUJATMIKO;SUJIWO;ANDRE;DANI;DINI;DENI;DIKA;DEKI;DIKI;HANA;HANI;RISKA;RISKI;RISKA;DEWI;DEWA;DIVA;JESIKA;EKA;EKO;KIKI;KOKO".Split(";"c)
        NewConfig("list") = Join(lst, vbNewLine)
        If JpConfig.Config("cetak1") Is Nothing Then JpConfig.NewConfig("cetak1") = New clsSetting
        Seting1 = JpConfig.Config("cetak1")
        If JpConfig.Config("cetak2") Is Nothing Then JpConfig.NewConfig("cetak2") = New clsSetting
        Seting2 = JpConfig.Config("cetak2")
        If JpConfig.Config("cetak3") Is Nothing Then JpConfig.NewConfig("cetak3") = New clsSetting
        Seting3 = JpConfig.Config("cetak3")
    End Sub
    ''' <summary>
    ''' In VB all three fields are typed clsSetting. They stay Nothing until Mulai runs.
    ''' </summary>
    Public Seting1, Seting2, Seting3 As clsSetting
    <Serializable()>
    Public Class clsSetting
        ''' <summary>
        ''' Defaults fit the grid on the paper: 3 columns × 50 = 150 of 164 wide, and 10 rows × 18 =
        ''' 180 of 210 high.
        ''' </summary>
        Public Sub New()
            LebarKertas = 164
            TinggiKertas = 210
            LebarLabel = 50
            TinggiLabel = 18
            JumlahBaris = 10
            JumlahKolom = 3
            MarginLeftKertas = 0
            MarginTopKertas = 2
            MarginLeftLabel = 2
            MarginTopLabel = 2
        End Sub
        <DisplayName("Lebar Kertas"), Category("Kertas")> Property LebarKertas As Integer
        <DisplayName("Tinggi Kertas"), Category("Kertas")> Property TinggiKertas As Integer
        <DisplayName("Margin Top Kertas"), Category("Kertas")> Property MarginTopKertas As Integer
        <DisplayName("Margin Left Kertas"), Category("Kertas")> Property MarginLeftKertas As Integer


        <DisplayName("Lebar Label"), Category("Label")> Property LebarLabel As Integer
        <DisplayName("Tinggi Label"), Category("Label")> Property TinggiLabel As Integer
        <DisplayName("Margin Top Label"), Category("Label")> Property MarginTopLabel As Integer
        <DisplayName("Margin Left Label"), Category("Label")> Property MarginLeftLabel As Integer

        <DisplayName("Jumlah Kolom"), Category("Print Out")> Property JumlahKolom As Integer
        <DisplayName("Jumlah Baris"), Category("Print Out")> Property JumlahBaris As Integer
    End Class
End Module
