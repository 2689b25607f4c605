Imports GalneTor.JpStartUp
Imports GalneTor.JpServer
Imports GalneTor.JpGenerator
''' <summary>
''' Reads the licence record from a licence database, decides whether the program runs as a trial or
''' as activated, and checks activation codes. SetLisensi reads or seeds the tblisensi row, decodes
''' its fields with BacaKode, stops the program if the stored drive serial differs from this
''' machine's, fills the shared Lisensi object and then calls Lisensi.Run. Run starts a one-second
''' timer whose handler writes trial or licence text into StatusInfo. SubmitAktifasi builds a
''' registration number from the product code and the system drive serial, cuts it into four-digit
''' groups and compares the entered code with the one GetAktifasi derives.
''' </summary>
Public Class JpLisensi
    ''' <summary>
    ''' This is the single shared instance; SetLisensi fills it, and the timer handler reads it
    ''' through Lisensi rather than Me.
    ''' </summary>
    Public Shared Lisensi As New clsLisensi

    Class clsLisensi
        Friend NamaUsaha As String
        Friend AlamatUsaha As String
        ''' <summary>
        ''' Holds a dd/MM/yyyy date string, which SetLisensi replaces with the decoded
        ''' tanggal_instal value.
        ''' </summary>
        Friend TanggalInstal As String = "01/01/2019"
        ''' <summary>
        ''' Holds a day count as a String; the subtractions in the tick handler depend on VB
        ''' converting it to a number.
        ''' </summary>
        Friend MasaAktif As String = 10
        Friend Status As String
        Friend StatusInfo As ToolStripLabel

        Friend WithEvents timer As New Timer
        Public ReadOnly Property isLisenced As Boolean
            Get
                ' Any status other than "TRIAL", including Nothing, counts as licensed.
                Return If(Status = "TRIAL", False, True)
            End Get
        End Property

        Public ReadOnly Property GetNamaUsaha As String
            Get
                Return NamaUsaha
            End Get
        End Property

        Public ReadOnly Property GetAlamatUsaha As String
            Get
                Return AlamatUsaha
            End Get
        End Property
        Public ReadOnly Property GetStatusInfo As String
            Get
                Return StatusInfo.Text
            End Get
        End Property

        Public Function SisaTrial() As String
            ' Days left are InfoApp.MasaAktif minus the days since the install date; for example,
            ' a length of 10 with an install 3 days ago gives 7. The result is negative after
            ' expiry and larger than the length if today is earlier than the install date.
            Return InfoApp.MasaAktif - DateDiff("d", DateValue(TanggalInstal), Date.Today)
        End Function


        Public Sub Run()
            timer.Interval = 1000
            ' SetLisensi runs on a background thread; the timer is enabled on the splash's thread
            ' so that it ticks there.
            If pStartUp IsNot Nothing AndAlso pStartUp.InvokeRequired Then
                ' Runs Run again on the splash form's thread and returns, so that only that call
                ' enables the timer.
                pStartUp.Invoke(New MethodInvoker(AddressOf Run))
                Exit Sub
            End If
            timer.Enabled = True
        End Sub

        Public Sub StopTimer()
            ' Ends the status updates and disposes the label they write to.
            timer.Enabled = False
            StatusInfo.Dispose()
        End Sub

        Private Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
            With Lisensi
                Dim str As String
                ' Any status other than "AKTIF" is shown as a trial. If the numbers are equal, the
                ' first test holds when SisaTrial is 0 or below (expired). The second holds when
                ' today is earlier than the install date; for example, with a length of 10 and an
                ' install date 2 days ahead, SisaTrial is 12, so the label reports 2 days.
                If .Status <> "AKTIF" Then
                    If (.MasaAktif - .SisaTrial()) >= .MasaAktif Then
                        str = "Versi Trial - Masa Aktif Habis. Aplikasi Dikunci!"
                    ElseIf (.SisaTrial - .MasaAktif) > 0 Then
                        str = "Versi Trial - Tanggal Telah Dimundurkan " & (.SisaTrial - .MasaAktif) & " Hari. Aplikasi Dikunci!"
                    Else
                        str = "Versi Trial - Masa Aktif Sisa " & .SisaTrial() & " Hari."
                    End If

                Else
                    str = "Lisenced to " & .NamaUsaha
                End If
                ' Any exception raised while setting the label text is swallowed, so later ticks
                ' still run.
                Try
                    StatusInfo.Text = str
                Catch ex As Exception
                End Try

            End With
        End Sub

    End Class
    '==============================================================================================================

    Friend Shared ArrHrf1() As String = New String() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S",
        "T", "U", "V", "W", "X", "Z"}
    ''' <summary>
    ''' StrAktif looks up a letter's index in ArrHrf1 and takes the letter at that index here.
    ''' </summary>
    Friend Shared ArrHrf2() As String = New String() {"Q", "W", "E", "R", "T", "Y", "U", "I", "O", "P", "A", "S", "D", "F", "G", "H", "J", "K", "L",
        "Z", "X", "C", "V", "B", "N", "M"}
    ''' <summary>
    ''' Stays True unless tbprofil already has rows.
    ''' </summary>
    Public Shared FirstUse As Boolean = True
    Friend Shared Sub SetLisensi()
        With dblisensi
            .Connect(True)
            While True
                ' The resource script gets its first "jp001" replaced by the id_version name and
                ' every "####" removed, and then the versioned licence table is selected.
                .Reader = .ExecuteReader(Replace(Replace(My.Resources.dblisensi, "jp001", InfoApp.IdAplikasi & "_" & InfoApp.Versi, , , 1), "####", "") _
                                         & "use " & InfoApp.IdAplikasi & "_" & InfoApp.Versi & "_dblisensi;" _
                                         & "select * from tblisensi;", True, False, False)
                ' A missing reader makes the code add a versi column in the unversioned database
                ' and try again; the loop ends only once a reader comes back.
                If .Reader Is Nothing Then
                    .Execute("use " & InfoApp.IdAplikasi & "_dblisensi;" _
                             & "alter TABLE tblisensi add column versi varchar(500) default ''", True, True, False, Nothing)
                    MsgBox(22)
                    Continue While
                Else
                    If .Reader.HasRows Then
                        .Reader.Read()
                        Lisensi.TanggalInstal = BacaKode(.Reader!tanggal_instal)
                        ' The serial check runs only when an install date is stored, so a freshly
                        ' seeded row passes.
                        If Lisensi.TanggalInstal <> "" And BacaKode(.Reader!serihd) <> GetDriveSerialNumber() Then
                            MsgBox("Database ini tidak dapat digunakan di pc lain!",
                                   MsgBoxStyle.Exclamation, "Kesalahan Fatal")
                            Application.Exit()
                        End If
                        Lisensi.MasaAktif = BacaKode(.Reader!masa_aktif)

                        ' The stored status is used only when the row's versi equals the encoded
                        ' current version; any other version falls back to trial.
                        If TulisKode(InfoApp.Versi) = .Reader!versi Then
                            Lisensi.Status = BacaKode(.Reader!status)
                        Else
                            Lisensi.Status = "TRIAL"
                        End If

                        If Lisensi.Status <> "ACTIVE" Then
                            Lisensi.NamaUsaha = InfoApp.NamaTokoTrial
                            Lisensi.AlamatUsaha = InfoApp.AlamatTokoTrial
                        Else
                            Lisensi.NamaUsaha = Replace(BacaKode(.Reader!nama_usaha), "\", "")
                            Lisensi.AlamatUsaha = BacaKode(.Reader!alamat_usaha)
                        End If
                        .Reader.Dispose()
                    End If
                    ' Later statements, including the seeding update and the tbprofil count, run
                    ' against the versioned database.
                    .Database = InfoApp.IdAplikasi & "_" & InfoApp.Versi & "_dblisensi"
                    ' An empty install date marks a new row, which is seeded with today's encoded
                    ' date, the trial length, the encoded drive serial and the trial shop details;
                    ' the loop then rereads it and exits.
                    If Lisensi.TanggalInstal <> "" Then
                        Exit While
                    Else
                        .Execute(String.Format("update tblisensi set tanggal_instal='{0}'" _
                             & " ,masa_aktif='{1}',serihd='{2}',nama_usaha='{3}',alamat_usaha='{4}';",
                             TulisKode(Format(Today, "dd/MM/yyyy")), InfoApp.MasaAktif, TulisKode(GetDriveSerialNumber()), InfoApp.NamaTokoTrial,
                             InfoApp.Website), True, True, True, Nothing)
                        Lisensi.TanggalInstal = Format(Today, "dd/MM/yyyy")
                    End If
                End If

            End While
            ' Maps the decoded status to the two values that the tick handler and isLisenced test.
            If Lisensi.Status <> "ACTIVE" Then
                Lisensi.Status = "TRIAL"
            Else
                Lisensi.Status = "AKTIF"
            End If
            If .GetDatatable("select count(*) from tbprofil", True).Rows(0)(0) > 0 Then
                FirstUse = False
            End If
            ' Starts the status timer once the licence data is loaded.
            Lisensi.Run()
        End With

    End Sub

    Friend Shared Function SubmitAktifasi(x1 As String, x2 As String, x3 As String, xkode As String) As Boolean
        ' The three entered groups are joined with dashes and must match the expected code
        ' exactly.
        Return (x1 & "-" & x2 & "-" & x3 = GetAktifasi(StrSplit(GetRegistrasi(xkode)), xkode))
    End Function

    Friend Shared Function GetRegistrasi(KodeProduk As String) As String
        Dim strReg As String = ""

        ' Any failing step, such as Substring on fewer than 12 characters, is skipped, and strReg
        ' keeps its last value.
        On Error Resume Next
        ' Letters become ASCII digit strings with the original digits appended, first for the
        ' product code and then for the drive serial; this long number is divided by 4 three
        ' times, keeping the first 12 characters of each result with commas removed.
        strReg = StrToNumber(GetHuruf(KodeProduk)) & GetAngka(KodeProduk)
        strReg &= StrToNumber(GetHuruf(JpLisensi.GetDriveSerialNumber())) & GetAngka(JpLisensi.GetDriveSerialNumber())
        strReg = Replace(CDec(strReg / 4), ",", "").Substring(0, 12) & StrToNumber(JpLisensi.GetDriveSerialNumber)
        strReg = Replace(CDec(strReg / 4), ",", "").Substring(0, 12) & StrToNumber(KodeProduk)
        strReg = Replace(CDec(strReg / 4), ",", "").Substring(0, 12)
        Return strReg
    End Function

    Friend Shared Function GetHuruf(str As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(str, "\d", "")
    End Function

    Friend Shared Function GetAngka(str As String) As String
        Return System.Text.RegularExpressions.Regex.Replace(str, "\D", "")
    End Function

    Friend Shared Function StrToNumber(str As String) As String
        Dim arr As String = ""
        For Each chr As Char In str
            ' Example: "A1" gives "65" & "49" = "6549".
            arr &= Asc(chr)
        Next
        Return arr
    End Function

    Friend Shared Function GetAktifasi(strReg As String, strKode As String) As String
        Dim arr() As String = strReg.Split("-")
        ' The groups are strings that VB converts for arithmetic; GetAktifasi needs at least three
        ' groups, which a 12-character registration cut by StrSplit gives.
        Dim str1 As String = StrAktif((arr(0) - arr(2) - arr(1)), strKode, True)
        ' Example: for 1234-5678-9012 this is 1234 + 5678 * 9012 = 51171370, and the last four
        ' digits are "1370".
        Dim str2 As String = Microsoft.VisualBasic.Right(arr(0) + arr(1) * arr(2), 4)
        ' CDbl makes the first + numeric rather than string concatenation; for 1234-5678-9012 the
        ' sum is 15924.
        Dim str3 As String = StrAktif(CDbl(arr(1)) + arr(0) + arr(2), strKode, False)

        Return str1 & "-" & str2 & "-" & str3
    End Function

    Friend Shared Function GetDriveSerialNumber() As String
        'get serial number of the system drive
        Dim objFSO As Object = CreateObject("Scripting.FileSystemObject")
        ' Uses the late-bound Scripting.FileSystemObject on the drive holding the system
        ' directory.
        Dim objDrive As Object = objFSO.GetDrive(objFSO.GetDriveName(System.Environment.SystemDirectory))


        Dim kk As Integer
        'If the drive is ready, use its serial number
        If objDrive.IsReady Then kk = objDrive.SerialNumber Else kk = -1

        ' X4 pads to at least four hex digits; -1 prints as "FFFFFFFF".
        Return kk.ToString("X4")
    End Function


    ''' <summary>
    ''' ByRef: the caller's string is empty afterwards, because each loop pass removes its first
    ''' character.
    ''' </summary>
    Friend Shared Function StrToHex(ByRef Data As String) As String
        Dim strHex As String = ""
        While Data.Length > 0
            ' Each character code is written as unpadded hex, so "A" gives "41".
            strHex += Hex(Asc(Data.Substring(0, 1).ToString))
            Data = Data.Substring(1, Data.Length - 1)
        End While

        Return strHex
    End Function

    Friend Shared Function StrAktif(str As String, strkode As String, awal As Boolean) As String
        Dim num As String = System.Text.RegularExpressions.Regex.Replace(strkode, "\D", "")
        ' num is 0 to 3 here.
        num = CInt(num) Mod 4
        strkode = System.Text.RegularExpressions.Regex.Replace(strkode, "\d", "")
        Dim hrf As String = ""
        Dim arr() As String
        Dim strtukar As String
        For Each chr As Char In strkode
            ' Joining the letters with dashes and then splitting gives one array entry per letter,
            ' so the first branch needs at least two letters.
            If hrf = "" Then hrf = chr Else hrf &= "-" & chr
        Next
        arr = hrf.Split("-")
        If awal Then
            strtukar = arr(1)
            ' The first group uses the second letter at position 3, 1 or 2 for num 0–1, 2 or 3;
            ' the last group uses the final letter at position num + 1.
            If num <= 1 Then num = 3 Else num -= 1
        Else
            strtukar = arr(arr.Count - 1)
            If num >= 4 Then num = 1 Else num += 1
        End If
        strtukar = ArrHrf2(Array.IndexOf(ArrHrf1, strtukar))
        str = Microsoft.VisualBasic.Right(str, 4)
        ' Overwrites the character at that 1-based position in the last four characters; for
        ' example, "5924" with position 2 and a substitute letter X becomes "5X24".
        str = str.Remove(num - 1, 1).Insert(num - 1, strtukar)

        Return str
    End Function

    Friend Shared Function StrSplit(str As String) As String
        Dim strRes As String = ""
        Dim lenCount As Integer = 0
        For Each chr As Char In str
            ' A dash goes before every fifth character, so "123456789012" becomes
            ' "1234-5678-9012".
            If lenCount = 4 Then
                lenCount = 0
                strRes &= "-" & chr
            Else
                strRes &= chr
            End If
            lenCount += 1
        Next
        Return strRes
    End Function


End Class
