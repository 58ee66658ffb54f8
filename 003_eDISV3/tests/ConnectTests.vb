''' <summary>The program's Connect module against the SQL Server stand-in and the shipped rows.</summary>
Public Class ConnectTests

    <Fact>
    Public Sub DateServerIsTheServersClock()
        ' Start brings up the program so Connect runs on its UI thread.
        Program.Start()
        Dim serverNow = Program.Run(Function() Global.eDISV3.Connect.DateServer())
        Assert.InRange(serverNow, Date.Now.AddMinutes(-1), Date.Now.AddMinutes(1))
    End Sub

    <Fact>
    Public Sub YearAndMonthCodesComeFromTheShippedRows()
        Program.Start()
        ' Codes come from rows already in the database. A year with no row, such as 1999, gives
        ' Nothing.
        Assert.Equal("R", Program.Run(Function() Global.eDISV3.Connect.YearServer("2024")))
        Assert.Equal("C", Program.Run(Function() Global.eDISV3.Connect.MonthServer(3)))
        Assert.Equal("M", Program.Run(Function() Global.eDISV3.Connect.MonthServer(12)))
        Assert.Null(Program.Run(Function() Global.eDISV3.Connect.YearServer("1999")))
    End Sub
End Class
