' Logon form that checks the configured SQL Server connection can be opened, then checks the typed
' Windows user name and password against the current user's domain through the Win32 LogonUser
' call. The login button and pressing Enter in the password box both take the same path:
' connection test, then Login. On success the user name goes into Connect.userLogIn and, if the
' checkbox is ticked, into the myUser setting. The main form is then shown and this one hidden.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors

Public Class frmLogOn
    ''' <summary>
    ''' Returns nonzero on success and writes a token handle into phToken, which the caller must
    ''' release with CloseHandle.
    ''' </summary>
    Private Declare Auto Function LogonUser Lib "advapi32.dll" (
        ByVal lpszUsername As String,
        ByVal lpszDomain As String,
        ByVal lpszPassword As String,
        ByVal dwLogonType As Integer,
        ByVal dwLogonProvider As Integer,
        ByRef phToken As IntPtr) As Integer

    Private Declare Auto Function CloseHandle Lib "kernel32.dll" (ByVal handle As IntPtr) As Boolean

    ''' <summary>
    ''' Interactive logon type and default provider, passed as dwLogonType and dwLogonProvider.
    ''' </summary>
    Private Const LOGON32_LOGON_INTERACTIVE As Integer = 2
    Private Const LOGON32_PROVIDER_DEFAULT As Integer = 0

    ''' <summary>
    ''' Called from the constructor before InitializeComponent, so the skin is already set when the
    ''' controls are created.
    ''' </summary>
    Public Sub InitSkins()
        DevExpress.Skins.SkinManager.EnableFormSkins()
        DevExpress.UserSkins.BonusSkins.Register()
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName = My.MySettings.Default.Item("ApplicationSkinName").ToString
    End Sub
    Sub New()

        ' This call is required by the designer.
        InitSkins()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmLogOn_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            TextEdit1.Focus()

            ' A saved myUser value exists only if the checkbox was ticked at the last successful
            ' logon, so the checkbox state and the name are both restored from it.
            If My.Settings.myUser <> "" Then
                CheckEdit1.Checked = True
            Else
                CheckEdit1.Checked = False
            End If
            TextEdit1.Text = My.Settings.myUser


            ' My.Application.Deployment throws when the program is not running as a ClickOnce
            ' deployment, and the catch then shows that message.
            lblVersion.Text = My.Application.Deployment.CurrentVersion.ToString()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message.ToString())
        End Try

    End Sub

    Private Sub sbLogin_Click(sender As Object, e As EventArgs) Handles sbLogin.Click
        Try
            Dim myConnect As String = My.Settings.iConnect
            Dim ConLogin As New SqlConnection(myConnect)

            ' The connection is opened and closed only as a reachability test; if Open throws,
            ' Login is never called and the error text is shown.
            Try
                ConLogin.Open()
                ConLogin.Close()
                Login(TextEdit1.Text, TextEdit2.Text, Environment.UserDomainName.ToString)
            Catch ex As Exception
                XtraMessageBox.Show("Cannot connect, Error:" & ex.Message)
            End Try
        Catch ex As Exception
            XtraMessageBox.Show("Cannot connect, Error:" & ex.Message)
        End Try
    End Sub

    Private Sub sbExit_Click(sender As Object, e As EventArgs) Handles sbExit.Click
        Application.Exit()
    End Sub

    Private Sub sbSetting_Click(sender As Object, e As EventArgs) Handles sbSetting.Click
        frmSetting.ShowDialog()
    End Sub

    Private Function Login(ByVal userName As String,
                           ByVal password As String, ByVal domain As String) As Boolean

        ' An empty domain falls back to the domain of the account running the program.
        If [String].IsNullOrEmpty(domain) Then
            domain = Environment.UserDomainName
        End If
        'Here is the windows code that will authenticate your user login
        Dim returnValue As IntPtr


        If LogonUser(userName, domain, password, LOGON32_LOGON_INTERACTIVE, LOGON32_PROVIDER_DEFAULT, returnValue) <> 0 Then
            ' The token is only proof that the credentials are valid, so it is closed at once.
            If returnValue.Equals(IntPtr.Zero) = False Then
                CloseHandle(returnValue)

                'tag user logon to new variable
                Connect.userLogIn = TextEdit1.Text
                ' Unticked stores Nothing, so the next Load sees an empty value and leaves the box
                ' unticked; Save writes the setting to disk.
                If CheckEdit1.CheckState = CheckState.Checked Then
                    My.Settings.myUser = TextEdit1.Text
                    My.Settings.Save()
                    My.Settings.Reload()
                Else
                    My.Settings.myUser = Nothing
                    My.Settings.Save()
                    My.Settings.Reload()
                End If
                frmMain.Show()
                Me.Hide()
                Return True
            Else
                XtraMessageBox.Show("Wrong User or Password!!")
                TextEdit1.Text = ""
                TextEdit2.Text = ""
                TextEdit1.Focus
            End If
        Else
            ' A LogonUser failure clears only the password and keeps the typed user name.
            XtraMessageBox.Show("Wrong Password!!")
            TextEdit2.Text = ""
            TextEdit2.Focus
        End If

        Return False
    End Function

    Private  Sub TextEdit1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextEdit1.KeyPress
        ' Enter moves focus to the password box.
        If Asc(e.KeyChar) = Keys.Enter Then
            TextEdit2.Focus()
        End If
    End Sub

    Private Sub TextEdit2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextEdit2.KeyPress
        ' Asc returns 13 for Enter, which equals Keys.Enter; this repeats the login button's
        ' connection test and Login call.
        If Asc(e.KeyChar) = Keys.Enter Then
            Try
                Dim myConnect As String = My.Settings.iConnect
                Dim ConLogin As New SqlConnection(myConnect)

                Try
                    ConLogin.Open()
                    ConLogin.Close()
                    Login(TextEdit1.Text, TextEdit2.Text, Environment.UserDomainName.ToString)
                Catch ex As Exception
                    XtraMessageBox.Show("Cannot connect, Error:" & ex.Message)
                End Try
            Catch ex As Exception
                XtraMessageBox.Show("Cannot connect, Error:" & ex.Message)
            End Try
        End If
    End Sub

    Private Sub pictureEdit2_EditValueChanged(sender As Object, e As EventArgs) Handles pictureEdit2.EditValueChanged

    End Sub
End Class
