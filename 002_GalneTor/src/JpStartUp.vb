' Turns a startup form into a borderless splash screen, with this panel filling it and showing a
' banner and a status label, and runs the program's startup work when the form is first shown. The
' constructor copies database, application, settings and level objects from a JpClass into shared
' fields that other classes read later, such as JpSetting checking mSetting. On Shown, when
' database installation is requested, it starts the local MySQL server, adds the database user and
' firewall rules, and checks the trial period. It then starts licence, settings and
' caller-supplied jobs through JpTools.RunInBackground, hides the splash and shows the next form.
Imports Microsoft.VisualBasic.Constants
Imports System.Net.Mail
Imports System.Windows.Forms
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.Threading
Imports System.Threading.Thread
Imports System.Drawing.Drawing2D
Imports System
Imports MySql.Data.MySqlClient
Imports MySql.Data.MySqlClient.MySqlConnection
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Public Class JpStartUp
    Inherits Panel
    Private WithEvents myForm As Form
    Private WithEvents mNextForm As Form
    Private WithEvents lInfo As New Label
    Private mMethod As JpMethod
    Private mInfo As JpMethodInfo
    Public Shared FrmMain As Form
    Friend Shared InfoApp As JpInfoApp
    Friend Shared mSetting As JpSetting
    Friend Shared mLevel As JpLevel
    Private mKey As String = "YOUR_LICENSE_KEY"
    'Don't change this line !!!!!
    Friend Shared pStartUp As JpStartUp
    Private bInstallDb As Boolean
    Friend Shared mDatabaseProperty As JpDatabaseProperty
    Friend Shared isLisenced As Boolean
    Public Shared Mulai

    ''' <summary>
    ''' Removes any " version" text from the name and appends the version once, so "Kasir 1.0" and
    ''' "Kasir" both give "Kasir 1.0" for version 1.0. Any exception, such as InfoApp being Nothing,
    ''' falls back to the product name.
    ''' </summary>
    Public Shared Function AppName() As String
        Try
            Return Replace(InfoApp.NamaAplikasi,
                           " " & InfoApp.Versi, "") & " " & InfoApp.Versi
        Catch ex As Exception
            Return Application.ProductName
        End Try
    End Function

    Public Shared Function AppIcon() As System.Drawing.Icon
        Return Icon.ExtractAssociatedIcon(Application.ExecutablePath)
    End Function

    Public Shared ReadOnly Property InstallDb As Boolean
        Get
            Return pStartUp.bInstallDb
        End Get
    End Property

    Friend Sub New(ByVal frmStartUp As Form,
                   ByVal NextForm As Form,
                     Optional ByVal InstallDb As Boolean = False,
                   Optional ByVal jpClass As JpClass = Nothing)

        ' Without a JpClass only the form setup below runs. With one, InfoApp is defaulted only if
        ' still empty and FrmMain is replaced only when one is given. The database, settings,
        ' level and licence fields are taken only when InstallDb is true.
        If Not jpClass Is Nothing Then

            With jpClass
                mMethod = .Method
                If InfoApp Is Nothing Then InfoApp = New JpInfoApp
                If Not .FrmMain Is Nothing Then FrmMain = .FrmMain

                If InstallDb Then
                    mDatabaseProperty = .DatabaseProperty
                    InfoApp = .InfoApp
                    mSetting = .Settings
                    ' The licence counts only when the supplied key equals mKey exactly; otherwise
                    ' isLisenced keeps its previous value.
                    If mKey = .Key Then isLisenced = True
                    mLevel = .Level
                End If
            End With

        End If

        myForm = frmStartUp
        mNextForm = NextForm
        bInstallDb = InstallDb

        With myForm
            .Text = AppName()
            .Icon = AppIcon()
            mNextForm.Text = .Text
            mNextForm.Icon = .Icon

            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
            .BackColor = Color.FromArgb(64, 64, 64)
            ' Using the back colour as TransparencyKey makes every pixel of that gray see-through,
            ' so only the background image and banner show.
            .TransparencyKey = Color.FromArgb(64, 64, 64)
            .Size = New Point(477, 122)

            .Controls.Add(Me)
            With Me
                .Dock = DockStyle.Fill
                .BackColor = Color.FromArgb(64, 64, 64)
                .BackgroundImage = My.Resources.start
                .BackgroundImageLayout = ImageLayout.Stretch
                'Banner
                Dim pBanner As New PictureBox
                With pBanner
                    .Size = New Point(160, 56)
                    .Image = My.Resources.bannerjp
                    .BackColor = Color.Transparent
                    .Location = New Point(59, 30)
                    .SizeMode = PictureBoxSizeMode.StretchImage
                End With
                Controls.Add(pBanner)
                'Label kecil  
                With lInfo
                    .BackColor = Color.Transparent
                    .TextAlign = ContentAlignment.MiddleRight
                    .Size = New Point(305, 23)
                    .Location = New Point(119, 75)
                    .ForeColor = Color.DimGray
                    .BringToFront()
                    .Text = "Memulai aplikasi . . ."
                End With
                Controls.Add(lInfo)

            End With
        End With

    End Sub


    Private Sub myForm_Shown(sender As Object,
                             e As System.EventArgs) Handles myForm.Shown
        'Labelinfo pertama

        If bInstallDb Then
            If mDatabaseProperty Is Nothing Then
                mDatabaseProperty = New JpDatabaseProperty
            End If
            JpTools.RunInBackground(AddressOf JpServer.InstallServer, Nothing)
            lInfo.Text = "Menjalankan server "
            ' If the first connection attempt fails, the server process is killed and started
            ' again directly.
            If Not JpServer.db.Connect(False) Then
                lInfo.Text = "Merestart server"
                JpServer.KillServer()
                lInfo.Text = "Menjalankan server"
                JpServer.RunServer()
            End If
            lInfo.Text = "Menambahkan user database"
            Application.DoEvents()
            With JpServer.db
                Dim dt As DataTable =
                    .GetDatatable("SELECT * FROM mysql.user " &
                                   "WHERE USER='" & MySqlHelper.EscapeString(If(mDatabaseProperty.UserMysql, "")) & "'", False)

                ' The localhost and any-host accounts are created only when no mysql.user row has
                ' this user name; an existing user keeps its password.
                If dt.Rows.Count = 0 Then
                    .Execute(
                        String.Format(
                        "CREATE USER '{0}'@'localhost' IDENTIFIED BY '{1}';" &
                         "CREATE USER '{0}'@'%' IDENTIFIED BY '{1}'",
                              MySqlHelper.EscapeString(If(mDatabaseProperty.UserMysql, "")),
                             MySqlHelper.EscapeString(If(mDatabaseProperty.PasswordMysql, ""))), True, True, True)
                End If
            End With
            lInfo.Text = "Set inbound rule firewall"
            ' Inbound and outbound TCP rules are both added for the database port, each named
            ' after the product name and port.
            JpFirewall.AddPortsRule(Application.ProductName &
                       " " & mDatabaseProperty.Port, "Any",
                       JpFirewall.eProtocol.NET_FW_IP_PROTOCOL_TCP,
                       JpFirewall.eDirection.NET_FW_RULE_DIR_IN,
                       mDatabaseProperty.Port, True)
            System.Threading.Thread.Sleep(100)
            Application.DoEvents()
            lInfo.Text = "Set outbound rule firewall"
            JpFirewall.AddPortsRule(Application.ProductName &
           " " & mDatabaseProperty.Port, "Any",
           JpFirewall.eProtocol.NET_FW_IP_PROTOCOL_TCP,
           JpFirewall.eDirection.NET_FW_RULE_DIR_OUT,
           mDatabaseProperty.Port, True)

        End If

        If isLisenced = False And bInstallDb Then
            With JpServer.db
                If .Connect(False) Then
                    With JpServer.dblisensi
                        Dim dr As DataRow = .GetDatatable(
                            "select * from tblisensi", True).Rows(0)
                        ' Counts the days since the install date. More than 30, or a negative
                        ' count when today is before the install date, locks the application; an
                        ' install 31 days ago gives 31 and exits.
                        Dim day As Long =
                            DateDiff(DateInterval.Day,
                                     CDate(dr("tanggal_install")), Today)
                        If (day > 30) Or (day < 0) Then
                            MsgBox("Aplikasi tidak dapat digunakan lagi, " &
                                   "silahkan hubungi pengembang", MsgBoxStyle.Critical,
                                   "Aplikasi dikunci")
                            Application.Exit()
                            Exit Sub
                        End If
                    End With

                End If
            End With

        End If

        If (InfoApp IsNot Nothing) And (InstallDb) Then
            lInfo.Text = "Memuat lisensi"
            JpTools.RunInBackground(AddressOf JpLisensi.SetLisensi, Nothing)
        End If


        ' InstallSetting runs on the settings object passed through JpClass, so its item list
        ' decides which rows are created or removed.
        If (mSetting IsNot Nothing) And InstallDb Then
            lInfo.Text = "Memuat Pengaturan"
            JpTools.RunInBackground(AddressOf mSetting.InstallSetting, Nothing)
        End If

        ' Each item's Info text is shown before its method is started; a failure reading it blanks
        ' the label.
        If mMethod IsNot Nothing Then
            For i As Integer = 0 To mMethod.Items.Count - 1
                Dim m As ParameterizedThreadStart = mMethod.Items(i).Method
                Try
                    lInfo.Text = mMethod.Items(i).Info
                Catch ex As Exception
                    lInfo.Text = ""
                End Try

                JpTools.RunInBackground(m, Nothing)
            Next
        End If

        myForm.Hide()
        mNextForm.Show()

    End Sub

    ''' <summary>
    ''' The splash is only hidden, so closing the next form must end the application explicitly.
    ''' The handler lets go of the form first, since Application.Exit closes it again.
    ''' </summary>
    Private Sub mNextForm_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles mNextForm.Closing
        mNextForm = Nothing
        Application.Exit()
    End Sub

End Class
