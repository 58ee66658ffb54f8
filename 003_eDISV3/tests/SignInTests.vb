Imports Settings = eDISV3.My.MySettings

''' <summary>Signing in at frmLogOn, and testing and saving the connection in frmSetting.</summary>
Public Class SignInTests

    ''' <summary>Opens frmSetting through a button (it is modal) and returns it once it shows.</summary>
    Private Shared Function OpenSetting(click As Action) As Global.eDISV3.frmSetting
        ' BeginInvoke queues the click so this call can return while the modal setting form blocks
        ' its own caller. The first open form serves only as the target of the invoke.
        Program.Run(Sub() Application.OpenForms(0).BeginInvoke(click))
        ' The test polls until the setting form is visible, because it shows only after the queued
        ' click runs.
        Program.WaitFor(Function() Application.OpenForms.OfType(Of Global.eDISV3.frmSetting)().Any(Function(f) f.Visible))
        Return Program.Run(Function() Application.OpenForms.OfType(Of Global.eDISV3.frmSetting)().First())
    End Function

    ''' <summary>Types a value into one row of frmSetting's property grid.</summary>
    Private Shared Sub SetRow(setting As Global.eDISV3.frmSetting, field As String, value As String)
        ' Sets the text of the first control with that name found anywhere in the form's control
        ' tree.
        Program.Run(Sub() setting.Controls.Find(field, True)(0).Text = value)
    End Sub

    ''' <summary>Clicks a button and waits for the message box it shows.</summary>
    Private Shared Function MessageAfter(click As Action) As String
        ' The count is taken before the click so the wait ends only on a new message, and Last
        ' then returns that message.
        Dim count = Program.Messages.Count
        Program.Run(click)
        Program.WaitFor(Function() Program.Messages.Count > count)
        Return Program.Messages.Last()
    End Function

    <Fact>
    Public Sub SignInOpensTheMainWindowAndRemembersTheUser()
        ' The saved user is blanked so the test can show that signing in with Remember ticked
        ' writes it back.
        Settings.Default.myUser = ""
        Dim logOn = Program.Restart()
        Program.Run(Sub()
                        logOn.TextEdit1.Text = "operator"
                        logOn.CheckEdit1.Checked = True
                    End Sub)
        ' Enter in the user box moves the focus to the password box.
        Program.Press(logOn.TextEdit1, Keys.Enter)
        Assert.Same(logOn.TextEdit2, Program.Run(Function() logOn.ActiveControl))
        Program.Scan(logOn.TextEdit2, "operator123")
        Program.SignIn()
        Assert.False(Program.Run(Function() logOn.Visible))
        ' The signed-in name is held in Connect.userLogIn as well as in the saved settings.
        Assert.Equal("operator", Global.eDISV3.Connect.userLogIn)
        Assert.Equal("operator", Settings.Default.myUser)
    End Sub

    <Fact>
    Public Sub SignInRefusesAWrongPasswordAndAServerThatIsDown()
        Settings.Default.myUser = "operator"
        Dim logOn = Program.Restart()
        Program.Run(Sub()
                        logOn.TextEdit1.Text = "operator"
                        logOn.TextEdit2.Text = "wrong"
                        logOn.CheckEdit1.Checked = False
                    End Sub)
        Assert.Equal("Wrong Password!!", MessageAfter(Sub() logOn.sbLogin.PerformClick()))
        ' A wrong password empties the password box.
        Assert.Equal("", Program.Run(Function() logOn.TextEdit2.Text))
        Dim connect = Settings.Default.iConnect
        ' Port 1 with a 2-second timeout makes the connection fail quickly. The Finally block puts
        ' back the real connection string for the steps and tests that follow.
        Settings.Default.iConnect = "Data Source=127.0.0.1,1;Initial Catalog=eDISV3;User ID=edis;Password=edis;Connect Timeout=2"
        Try
            Program.Run(Sub() logOn.TextEdit2.Text = "operator123")
            Assert.StartsWith("Cannot connect, Error:", MessageAfter(Sub() logOn.sbLogin.PerformClick()))
        Finally
            Settings.Default.iConnect = connect
        End Try
        ' Neither failure closes the log-on window.
        Assert.True(Program.Run(Function() logOn.Visible))
        ' Without Remember, a sign-in clears the saved user.
        Program.Run(Sub() logOn.sbLogin.PerformClick())
        Program.SignIn()
        Assert.Equal("", Settings.Default.myUser)
    End Sub

    <Fact>
    Public Sub SettingTestsTheConnection()
        ' The SQL port comes from EDIS_SQL_PORT when that variable is set, otherwise 1433.
        Dim port = If(Environment.GetEnvironmentVariable("EDIS_SQL_PORT"), "1433")
        Dim logOn = Program.Restart()
        Dim setting = OpenSetting(Sub() logOn.sbSetting.PerformClick())
        Try
            ' The IP row starts with the saved iIP value.
            Assert.Equal(Settings.Default.iIP, Program.Run(Function() setting.Controls.Find("IP", True)(0).Text))
            SetRow(setting, "IP", "127.0.0.1," & port)
            Assert.Equal("Successfully connected to database!", MessageAfter(Sub() setting.sbTest.PerformClick()))
            ' Changing only the password row must turn the same test into a failure.
            SetRow(setting, "Pass", "wrong")
            Assert.StartsWith("Cannot connect, Error:", MessageAfter(Sub() setting.sbTest.PerformClick()))
        Finally
            ' Closing in Finally keeps a failed assert from leaving the modal form open for later
            ' tests.
            Program.Run(Sub() setting.Close())
        End Try
    End Sub

    <Fact>
    Public Sub SettingSaveIsUsedAtTheNextStart()
        Dim main = Program.SignIn()
        ' From the main window, the log-out item opens the same setting form.
        Dim setting = OpenSetting(Sub() main.iLogOut.PerformClick())
        Try
            SetRow(setting, "DBName", "eDISV3")
            ' The form name is typed with spaces around it. The saved value, checked below, is
            ' "2.1".
            SetRow(setting, "FormName", " 2.1 ")
            Assert.Equal("Save Success Please restart application!", MessageAfter(Sub() setting.sbSave.PerformClick()))
        Finally
            Program.Run(Sub() setting.Close())
        End Try
        Try
            Assert.Equal("2.1", Settings.Default.myFormLoad)
            Assert.Contains("Initial Catalog=eDISV3", Settings.Default.iConnect)
            ' Saving builds a new connection string from the rows and adds a 180-second timeout.
            Assert.Contains("Connect Timeout=180", Settings.Default.iConnect)
            Program.Restart()
            main = Program.SignIn()
            ' After the restart, signing in opens the saved start menu 2.1 as an MDI child named
            ' XtraForm3. The test waits because that child appears after the main window.
            Program.WaitFor(Function() main.ActiveMdiChild IsNot Nothing)
            Assert.Equal("XtraForm3", Program.Run(Function() main.ActiveMdiChild.Name))
        Finally
            ' The start form is cleared and saved so that later starts open no child form.
            Settings.Default.myFormLoad = ""
            Settings.Default.Save()
        End Try
    End Sub
End Class
