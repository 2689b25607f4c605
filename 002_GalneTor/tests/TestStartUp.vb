Imports GalneTor

''' <summary>
''' The library's start as the example program joins it, with the Windows folders of the stand-ins
''' (%homedrive%, %Public%, %temp%) in a folder of the test's own, and a driver for the dialogs
''' that open on the way (MsgBox blocks under Mono).
''' </summary>
Friend Module TestStartUp
    Friend ReadOnly Db As New JpDatabase With {.Port = TestServer.Port, .UserID = "uji", .Password = "uji123"}
    Friend Main As Form
    Friend Captions As New List(Of String)

    ''' <summary>
    ''' Shows a splash through JpClass.StartUp with InstallDb and waits until the next form shows.
    ''' </summary>
    Friend Function Start() As Form
        Dim win As String = IO.Path.Combine(IO.Path.GetTempPath(), "jpwin-" & TestServer.Port)
        IO.Directory.CreateDirectory(win & "/Temp")
        Environment.SetEnvironmentVariable("HOMEDRIVE", win)
        Environment.SetEnvironmentVariable("PUBLIC", win)
        Environment.SetEnvironmentVariable("TEMP", win & "/Temp")
        Dim splash As New Form, nextForm As New Form
        nextForm.Controls.Add(New InfoStatusBar)
        Dim jc As New JpClass With {.FrmMain = nextForm,
            .InfoApp = New JpInfoApp With {.IdAplikasi = "UJI", .NamaAplikasi = "Uji", .Versi = "1"},
            .DatabaseProperty = New JpDatabaseProperty With {.Port = TestServer.Port, .UserMysql = Db.UserID, .PasswordMysql = Db.Password},
            .Settings = New JpSetting(New JpSetting.ItemSetting("judul", "tampilan", "Uji")),
            .Level = New JpLevel With {.List = New JpLevelList(New JpLevelItem("Administrator", "Semua menu", 0)),
                                       .ListMenu = New JpLevelListMenu(New JpLevelMenu("Data", "root", "1"))},
            .Method = New JpMethod(New JpMethodInfo(Sub(o) nextForm.Tag = "langkah uji", "Langkah uji"))}
        JpClass.StartUp(splash, nextForm, True, jc)
        splash.Show()
        Wait(Function() nextForm.Visible)
        Main = nextForm
        Return nextForm
    End Function

    ''' <summary>
    ''' Starts the library where it is not running, from a stopped server as at a user's first
    ''' start, so that it goes through RunServer whichever test runs first.
    ''' </summary>
    Friend Sub EnsureStarted()
        If Main Is Nothing Then
            TestServer.StopServer()
            Start()
        End If
    End Sub

    Friend Sub Wait(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Friend Sub Click(ByVal f As Form, ByVal text As String)
        AllControls(f).OfType(Of Button).First(Function(b) b.Text = text).PerformClick()
    End Sub

    Private WithEvents Answerer As New Timer With {.Interval = 100}
    Private Answers As New Queue(Of Object)
    Private Seen As Form

    ''' <summary>
    ''' Answers the modal dialogs that open next, in order: a String clicks the button with that
    ''' text, an Action(Of Form) does its own part. Each dialog's caption goes to Captions; one
    ''' that opens when no answer is left is closed, its caption marked with "!".
    ''' </summary>
    Friend Sub Answer(ByVal ParamArray answers() As Object)
        TestStartUp.Answers = New Queue(Of Object)(answers)
        Captions.Clear()
        Answerer.Start()
    End Sub

    Friend Sub StopAnswering()
        Answerer.Stop()
    End Sub

    Private Sub Answerer_Tick(sender As Object, e As EventArgs) Handles Answerer.Tick
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If f Is Nothing OrElse f Is Seen Then Return
        Seen = f
        If Answers.Count = 0 Then
            Captions.Add("!" & f.Text)
            f.Close()
            Return
        End If
        Captions.Add(f.Text)
        Dim a As Object = Answers.Dequeue()
        ' Answered after the tick returns, so that a dialog the answer opens gets its own tick.
        f.BeginInvoke(New MethodInvoker(Sub() If TypeOf a Is String Then Click(f, a) Else CType(a, Action(Of Form))(f)))
    End Sub
End Module
