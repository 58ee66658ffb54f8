Imports Settings = eDISV3.My.MySettings

''' <summary>frmMain: the status bar, clock and connection at start, the start screen, and the ribbon commands.</summary>
Public Class MainWindowTests

    ''' <summary>Opens 2.1 (XtraForm3) afresh and lists the JIS rows of one day in it.</summary>
    Private Shared Function JisReport(day As Date) As Global.eDISV3.XtraForm3
        Dim main = Program.SignIn()
        ' Any open XtraForm3 child is closed first, so the menu opens a fresh report in its
        ' default state.
        Program.Run(Sub() If main.MdiChildren.Any(Function(f) f.Name = "XtraForm3") Then Global.eDISV3.My.MyProject.Forms.XtraForm3.Close())
        Program.OpenMenu(Function(m) m.NavBarItem21)
        Dim report = Program.Forms.XtraForm3
        Program.Run(Sub()
                        ' Start and end are the same day, so the search lists that one day.
                        report.DateEdit1.EditValue = day
                        report.DateEdit2.EditValue = day
                        report.sbSearch.PerformClick()
                    End Sub)
        Return report
    End Function

    ''' <summary>
    ''' ISO-8859-1 maps each byte to exactly one character. A character index in the decoded text
    ''' therefore equals the byte offset in the file, which PageText relies on.
    ''' </summary>
    Private Shared ReadOnly Latin1 As System.Text.Encoding = System.Text.Encoding.GetEncoding("ISO-8859-1")

    ''' <summary>The text drawn on a PDF's first page (its first deflated stream, after the zlib header).</summary>
    Private Shared Function PageText(pdf As Byte()) As String
        Dim raw = Latin1.GetString(pdf)
        ' Finds the first "/FlateDecode", the "stream" keyword after it and the line feed ending
        ' that line. +1 passes the line feed and +2 the two-byte zlib header, because
        ' DeflateStream reads only raw deflate data. Without "/FlateDecode", IndexOf gives -1 and
        ' the next IndexOf throws.
        Dim start = raw.IndexOf(vbLf, raw.IndexOf("stream", raw.IndexOf("/FlateDecode"))) + 3
        Using inflate As New IO.Compression.DeflateStream(New IO.MemoryStream(pdf, start, pdf.Length - start), IO.Compression.CompressionMode.Decompress),
              reader As New IO.StreamReader(inflate, Latin1)
            Return reader.ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub MainWindowShowsUserServerClockAndConnection()
        Dim main = Program.SignIn()
        ' The status bar shows the Windows user name, the server address from the settings and the
        ' connection state.
        Assert.Equal(Environment.UserName, Program.Run(Function() main.Bar_User.Caption))
        Assert.Equal(Settings.Default.iIP, Program.Run(Function() main.BarServer.Caption))
        Assert.Equal("Online", Program.Run(Function() main.btConnect.Caption))
        ' The third needle is the seconds hand. Its value is the second divided by 5, so at 30
        ' seconds it reads 6.
        Dim seconds = Function() main.CircularGauge1.Needles(2).ArcScale.Value
        Dim shown = Program.Run(seconds)
        ' Waiting for a change from the first reading and a match with the clock shows that the
        ' hand both moves and keeps time.
        Program.WaitFor(Function() seconds() <> shown AndAlso seconds() = Date.Now.Second / 5.0F)
    End Sub

    <Theory>
    <InlineData("1.1", "XtraForm51", True)>
    <InlineData("1.2", "XtraForm8", False)>
    <InlineData("2.1", "XtraForm3", True)>
    <InlineData("2.2", "XtraForm21", True)>
    <InlineData("3.1", "XtraForm4", False)>
    <InlineData("3.2", "XtraForm9", True)>
    <InlineData("4.1", "XtraForm7", False)>
    <InlineData("4.2", "XtraForm16", False)>
    <InlineData("5.1", "XtraForm10", False)>
    Public Sub StartScreenFollowsMyFormLoad(formLoad As String, screen As String, inside As Boolean)
        ' Set before Restart, so the restarted program reads it at start.
        Settings.Default.myFormLoad = formLoad
        Try
            Program.Restart()
            Dim main = Program.SignIn()
            ' The start screen may appear some time after sign-in, so the test waits until it is
            ' visible.
            Program.WaitFor(Function() Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Name = screen AndAlso f.Visible))
            Dim form = Program.Run(Function() Application.OpenForms.Cast(Of Form)().First(Function(f) f.Name = screen))
            ' inside tells whether the screen opens as a child window of frmMain or as a window of
            ' its own.
            Assert.Equal(inside, Program.Run(Function() form.MdiParent Is main))
            Program.Run(Sub() form.Close())
        Finally
            ' Cleared in Finally, so later tests start on the default screen even when this one
            ' fails.
            Settings.Default.myFormLoad = ""
        End Try
    End Sub

    <Theory>
    <InlineData(".xls")>
    <InlineData(".pdf")>
    <InlineData(".csv")>
    <InlineData(".txt")>
    Public Sub ExportWritesTheActiveScreensRows(extension As String)
        Dim day As New Date(2004, 4, 4)
        ' Rows left by an earlier run are removed, so the report shows exactly the two inserted
        ' here.
        Db.Execute("DELETE FROM TB_eDIS_JIS WHERE sheetno LIKE 'I4EXP%'")
        Db.Execute("INSERT INTO TB_eDIS_JIS (sheetno, partno, startcsn, date_sys, parttype) VALUES ('I4EXP1-MWX-1000001', 'I4PART1', '1', @p0, 'COCKPIT'), ('I4EXP2-MWX-1000002', 'I4PART2', '2', @p0, 'COCKPIT')", day)
        Dim report = JisReport(day)
        Assert.Equal(2, Program.Run(Function() report.GridView1.RowCount))
        Dim main = Program.Forms.frmMain
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "jis-export" & extension)
        ' Any file left by an earlier run is removed, so the check can only pass on what this
        ' export writes.
        IO.File.Delete(file)
        Program.FileToChoose = file
        ' Each extension picks its ribbon export item; an extension missing from the table throws
        ' KeyNotFoundException.
        Dim item = New Dictionary(Of String, DevExpress.XtraBars.BarItem) From {{".xls", main.iExport1}, {".pdf", main.iExport3}, {".csv", main.iExport4}, {".txt", main.iExport5}}(extension)
        Program.Run(Sub() item.PerformClick())
        Dim bytes = IO.File.ReadAllBytes(file)
        IO.File.Delete(file)
        ' A PDF's page text is compressed and must be inflated first; the other formats are read
        ' byte for byte.
        Dim text = If(extension = ".pdf", PageText(bytes), Latin1.GetString(bytes))
        Assert.Contains("I4EXP1-MWX-1000001", text)
        Assert.Contains("I4EXP2-MWX-1000002", text)
        ' The CSV holds a header line plus one line per row, three in all. Empty entries from a
        ' trailing line break are dropped before counting.
        If extension = ".csv" Then Assert.Equal(3, text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Length)
    End Sub

    <Fact>
    Public Sub PrintPreviewOpensThePreview()
        Dim main = Program.SignIn()
        Program.Run(Sub() main.iOpen.PerformClick())
        ' Waits until a preview window is visible, then closes the first open one.
        Program.WaitFor(Function() Application.OpenForms.OfType(Of DevExpress.XtraPrinting.Preview.PrintPreviewFormEx)().Any(Function(f) f.Visible))
        Program.Run(Sub() Application.OpenForms.OfType(Of DevExpress.XtraPrinting.Preview.PrintPreviewFormEx)().First().Close())
    End Sub

    <Fact>
    Public Sub SkinAndGridOptionsAreSavedOnClose()
        Dim main = Program.SignIn()
        Try
            ' The skin gallery is the drop-down button whose Tag links to a RibbonGalleryBarItem,
            ' searched through the tool strips of every ribbon page. First throws if there is
            ' none.
            Dim skinsOf = Function(m As Global.eDISV3.frmMain) Program.Run(Function() m.Ribbon.Controls.OfType(Of TabPage)().SelectMany(Function(p) p.Controls.OfType(Of ToolStrip)()).SelectMany(Function(s) s.Items.OfType(Of ToolStripDropDownButton)()).First(Function(b) TypeOf CType(b.Tag, DevExpress.XtraBars.BarItemLink).Item Is DevExpress.XtraBars.RibbonGalleryBarItem))
            Dim skins = skinsOf(main)
            Program.Run(Sub()
                            skins.ShowDropDown()
                            skins.DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text = "Summer").PerformClick()
                            ' Toggles the auto-filter row option for grids.
                            main.sShowAutoFilterRow.PerformClick()
                        End Sub)
            ' Until it is saved, the setting still holds its value from before the toggle, so its
            ' negation is the state just chosen.
            Dim autoFilter = Not Settings.Default.sShowAutoFilterRow
            Assert.Equal("Summer", DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName)
            ' A screen opened now takes the options of the ribbon.
            Dim report = JisReport(Date.Today)
            ' The report opened after the toggle shows the chosen auto-filter state.
            Assert.Equal(autoFilter, Program.Run(Function() report.GridView1.OptionsView.ShowAutoFilterRow))
            ' The restart closes the program, which saves the skin and the grid option; both are
            ' read back from the settings.
            Program.Restart()
            Assert.Equal("Summer", Settings.Default.ApplicationSkinName)
            Assert.Equal(autoFilter, Settings.Default.sShowAutoFilterRow)
            ' Started with the saved skin, the gallery still offers the default one.
            skins = skinsOf(Program.SignIn())
            ' The gallery fills its list as it opens. Choosing the default skin closes it as a user's click does; closed by
            ' HideDropDown, Mono kept it as the keyboard capture, and the next program's clicks reached it from another thread.
            Dim offered = Program.Run(Function()
                                          ' The items are read only after ShowDropDown, because
                                          ' the list is filled as the drop-down opens.
                                          skins.ShowDropDown()
                                          Dim texts = skins.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text).ToList()
                                          ' The null-conditional click does nothing when the
                                          ' default skin is missing, so the assertion below fails
                                          ' instead of an exception here.
                                          skins.DropDownItems.Cast(Of ToolStripItem)().FirstOrDefault(Function(i) i.Text = "DevExpress Style")?.PerformClick()
                                          Return texts
                                      End Function)
            Assert.Contains("DevExpress Style", offered)
        Finally
            ' The default skin and an off auto-filter row are restored and saved, so other tests
            ' start from the defaults whatever failed here.
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName = "DevExpress Style"
            Settings.Default.ApplicationSkinName = "DevExpress Style"
            Settings.Default.sShowAutoFilterRow = False
            Settings.Default.Save()
        End Try
    End Sub

    <Fact>
    Public Sub MixColorOpensTheColourWheel()
        Dim main = Program.SignIn()
        Dim opened = False
        ' The handler runs when the colour wheel dialog appears. It records the opening and closes
        ' the dialog, so the click below can return.
        Program.OnDialog(Of DevExpress.XtraEditors.ColorWheel.ColorWheelForm)(Sub(f)
                                                                                 opened = True
                                                                                 f.Close()
                                                                             End Sub)
        Program.Run(Sub() main.BarMix.PerformClick())
        Assert.True(opened)
    End Sub

    <Fact>
    Public Sub WindowLayoutButtonsHideAndShowTheBars()
        Dim main = Program.SignIn()
        ' Full window hides the nav bar and minimizes the ribbon; a second click undoes both.
        Program.Run(Sub() main.barFullWindow.PerformClick())
        Assert.False(Program.Run(Function() main.NavBarControl1.Visible))
        Assert.True(Program.Run(Function() main.Ribbon.Minimized))
        Program.Run(Sub() main.barFullWindow.PerformClick())
        Assert.True(Program.Run(Function() main.NavBarControl1.Visible))
        Assert.False(Program.Run(Function() main.Ribbon.Minimized))
        ' Mini and Max minimize and restore the ribbon alone.
        Program.Run(Sub() main.BarButtonMini.PerformClick())
        Assert.True(Program.Run(Function() main.Ribbon.Minimized))
        Program.Run(Sub() main.BarButtonMax.PerformClick())
        Assert.False(Program.Run(Function() main.Ribbon.Minimized))
        ' Collapse closes every nav group and Expand opens them all.
        Program.Run(Sub() main.iCollapes.PerformClick())
        Assert.False(Program.Run(Function() main.NavBarControl1.Groups.Cast(Of DevExpress.XtraNavBar.NavBarGroup)().Any(Function(g) g.Expanded)))
        Program.Run(Sub() main.iExpand.PerformClick())
        Assert.True(Program.Run(Function() main.NavBarControl1.Groups.Cast(Of DevExpress.XtraNavBar.NavBarGroup)().All(Function(g) g.Expanded)))
    End Sub
End Class
