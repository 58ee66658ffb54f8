''' <summary>The program starts at its sign-in window.</summary>
Public Class StartTests

    <Fact>
    Public Sub LoginWindowOpensWithTheRememberedUser()
        ' The user is saved before the restart, so the new log-on window reads it from the stored
        ' settings.
        Global.eDISV3.My.MySettings.Default.myUser = "operator"
        Global.eDISV3.My.MySettings.Default.Save()
        Program.Stop()
        Program.Start()
        Dim logOn = Program.Forms.frmLogOn
        Assert.True(Program.Run(Function() logOn.Visible))
        Assert.Equal("operator", Program.Run(Function() logOn.TextEdit1.Text))
        ' The Remember box is checked because a saved user exists.
        Assert.True(Program.Run(Function() logOn.CheckEdit1.Checked))
        ' The version label shows the version of the assembly that contains frmLogOn.
        Assert.Equal(GetType(Global.eDISV3.frmLogOn).Assembly.GetName().Version.ToString(), Program.Run(Function() logOn.lblVersion.Text))
    End Sub
End Class
