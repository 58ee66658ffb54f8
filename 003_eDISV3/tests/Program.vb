Imports System.Reflection
Imports System.Threading

''' <summary>
''' Starts eDISV3 as its users do, through the program's own Main on a UI thread of its own, and
''' runs each test's steps on that thread. Modal message boxes raised by a step are answered (OK, or
''' Answer for a Yes/No box) and their text kept in Messages; file dialogs choose FileToChoose.
''' </summary>
Public Module Program
    Private uiThread As Thread
    Private marshal As Control
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes
    ''' <summary>The file that the next Open or Save file dialog chooses; Nothing cancels it.</summary>
    Public FileToChoose As String
    Private ReadOnly dialogSteps As New List(Of Func(Of Form, Boolean))

    ''' <summary>Starts the program, unless it is running, and waits for its first window.</summary>
    Public Sub Start()
        If uiThread IsNot Nothing AndAlso uiThread.IsAlive Then Return
        Dim port = Environment.GetEnvironmentVariable("EDIS_SQL_PORT")
        If port IsNot Nothing Then Global.eDISV3.My.MySettings.Default.iConnect = Db.ConnectionString
        Dim ready As New ManualResetEvent(False)
        ' The test run ends the program before its process exits, as Stop does, so Mono does not abort its
        ' thread at exit, mid-paint.
        If uiThread Is Nothing Then AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() [Stop]()
        uiThread = New Thread(
            Sub()
                marshal = New Control()
                marshal.CreateControl()
                ' Mono's WindowsFormsSynchronizationContext posts (e.g. the ping replies) through one static
                ' control made on the first UI thread; after a restart it must be this thread's.
                GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", BindingFlags.NonPublic Or BindingFlags.Static)?.SetValue(Nothing, marshal)
                Dim answering As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler answering.Tick, AddressOf AnswerDialogs
                answering.Start()
                ready.Set()
                Global.eDISV3.My.MyApplication.Main(New String() {})
            End Sub)
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        ready.WaitOne()
        WaitFor(Function() Application.OpenForms.Count > 0)
    End Sub

    ''' <summary>Ends the program and starts it again at its sign-in window, which it returns.</summary>
    Friend Function Restart() As Global.eDISV3.frmLogOn
        [Stop]()
        Start()
        Return Forms.frmLogOn
    End Function

    ''' <summary>Ends the program (as its exit button does) and waits for its thread to stop.</summary>
    Public Sub [Stop]()
        If uiThread Is Nothing OrElse Not uiThread.IsAlive Then Return
        Run(Sub() Application.Exit())
        WaitForExit()
    End Sub

    ''' <summary>
    ''' Signs in as the sample account through frmLogOn, as a user does, unless frmMain is open, and
    ''' waits until the main window shows the server online. Returns frmMain.
    ''' </summary>
    Friend Function SignIn() As Global.eDISV3.frmMain
        Start()
        If Not Run(Function() Application.OpenForms.OfType(Of Global.eDISV3.frmMain)().Any()) Then
            Dim logOn = Forms.frmLogOn
            Run(Sub()
                    logOn.TextEdit1.Text = "operator"
                    logOn.TextEdit2.Text = "operator123"
                    logOn.sbLogin.PerformClick()
                End Sub)
        End If
        Dim main = Forms.frmMain
        WaitFor(Function() main.Visible AndAlso main.btConnect.Caption = "Online")
        Return main
    End Function

    ''' <summary>Clicks a menu link of frmMain's nav bar, as a user does, after signing in.</summary>
    Friend Sub OpenMenu(item As Func(Of Global.eDISV3.frmMain, DevExpress.XtraNavBar.NavBarItem))
        Dim main = SignIn()
        Run(Sub() item(main).Links(0).PerformClick())
    End Sub

    ''' <summary>The program's default form instances (My.Forms) on its UI thread.</summary>
    Friend ReadOnly Property Forms As Global.eDISV3.My.MyProject.MyForms
        Get
            Return Run(Function() Global.eDISV3.My.MyProject.Forms)
        End Get
    End Property

    Public Sub Run(action As Action)
        Run(Function()
                action()
                Return True
            End Function)
    End Sub

    ''' <summary>Runs a step on the program's UI thread and returns its result (at most 2 min).</summary>
    Public Function Run(Of T)(f As Func(Of T)) As T
        If Not uiThread.IsAlive Then Throw New InvalidOperationException("The program has ended.")
        If Not marshal.InvokeRequired Then Return f()
        ' The step runs in the program's own culture (frmMain sets en-GB), not in this thread's.
        Dim result As IAsyncResult
        Using ExecutionContext.SuppressFlow()
            result = marshal.BeginInvoke(f)
        End Using
        Dim until = Date.Now.AddMinutes(2)
        While Not result.AsyncWaitHandle.WaitOne(100)
            If Not uiThread.IsAlive Then Throw New InvalidOperationException("The program has ended.")
            If Date.Now > until Then Throw New TimeoutException("the step did not end")
        End While
        Try
            Return CType(marshal.EndInvoke(result), T)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>Waits until the program has ended (at most 20 s); False when it has not.</summary>
    Public Function WaitForExit() As Boolean
        Return uiThread.Join(20000)
    End Function

    ''' <summary>The values of a grid view's column, row by row, as text.</summary>
    Friend Function Column(view As DevExpress.XtraGrid.Views.Grid.GridView, field As String) As List(Of String)
        Return Run(Function() Enumerable.Range(0, view.RowCount).Select(Function(i) Convert.ToString(view.GetRowCellValue(i, field))).ToList())
    End Function

    ''' <summary>The back colour the grid paints a cell with, as its cell formatting (the RowCellStyle handlers) gives it.</summary>
    Friend Function CellColor(view As DevExpress.XtraGrid.Views.Grid.GridView, row As Integer, field As String) As Color
        Return Run(Function()
                       Dim host = view.GridControl.Controls.OfType(Of DataGridView)().First(Function(g) g.Dock = DockStyle.Fill)
                       Dim col = host.Columns.Cast(Of DataGridViewColumn)().First(Function(c) TryCast(c.Tag, DevExpress.XtraGrid.Columns.GridColumn)?.FieldName = field)
                       Dim e As New DataGridViewCellFormattingEventArgs(col.Index, row, Nothing, GetType(String), New DataGridViewCellStyle())
                       GetType(DataGridView).GetMethod("OnCellFormatting", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(host, {e})
                       Return e.CellStyle.BackColor
                   End Function)
    End Function

    ''' <summary>Lets the program run until the condition holds (at most 20 s).</summary>
    Public Sub WaitFor(condition As Func(Of Boolean))
        Dim until = Date.Now.AddSeconds(20)
        While Not Run(condition)
            If Date.Now > until Then Throw New TimeoutException("condition not met")
            Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>Presses a key in a control as a keyboard or scanner does: KeyDown, KeyPress, KeyUp.</summary>
    Public Sub Press(control As Control, key As Keys)
        Run(Sub()
                Dim raise = Sub(name As String, args As EventArgs) GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {args})
                raise("OnKeyDown", New KeyEventArgs(key))
                If key = Keys.Enter OrElse key = Keys.Back OrElse (key >= Keys.A AndAlso key <= Keys.Z) OrElse (key >= Keys.D0 AndAlso key <= Keys.D9) Then
                    Dim c = If(key = Keys.Enter, ControlChars.Cr, If(key = Keys.Back, ControlChars.Back, ChrW(key)))
                    Dim press As New KeyPressEventArgs(c)
                    raise("OnKeyPress", press)
                    If Not press.Handled AndAlso key <> Keys.Enter AndAlso key <> Keys.Back Then control.Text &= c
                End If
                raise("OnKeyUp", New KeyEventArgs(key))
            End Sub)
    End Sub

    ''' <summary>Types text into a box, then presses Enter, as a scanner does.</summary>
    Public Sub Scan(control As Control, text As String)
        Run(Sub() control.Text = text)
        Press(control, Keys.Enter)
    End Sub

    ''' <summary>Runs a step on the next modal form of type T when it opens (e.g. the admin log-in).</summary>
    Public Sub OnDialog(Of T As Form)(action As Action(Of T))
        dialogSteps.Add(Function(f)
                            If TypeOf f IsNot T Then Return False
                            action(CType(f, T))
                            Return True
                        End Function)
    End Sub

    ''' <summary>Clicks a screen's "Admin Log In" button and signs in as the shipped admin user.</summary>
    Friend Sub AdminLogIn(adminButton As Button)
        OnDialog(Of Global.eDISV3.XtraForm13)(Sub(f)
                                                    f.txtUser.Text = "admin"
                                                    f.txtPass.Text = "admin123"
                                                    f.sbLogIn.PerformClick()
                                                End Sub)
        Run(Sub() adminButton.PerformClick())
    End Sub

    Private Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(k) {k}.Concat(Descendants(k)))
    End Function

    ''' <summary>Chooses FileToChoose in an Open or Save file dialog, or cancels it.</summary>
    Private Sub AnswerFileDialog(dialog As Form)
        Dim all = Descendants(dialog).ToList()
        Dim buttons = all.OfType(Of Button)()
        If FileToChoose Is Nothing Then
            buttons.First(Function(b) b.Text = "Cancel").PerformClick()
            Return
        End If
        Dim label = all.OfType(Of Label)().First(Function(l) l.Text = "File name:")
        all.OfType(Of ComboBox)().OrderBy(Function(c) Math.Abs(c.Top - label.Top)).First().Text = FileToChoose
        buttons.First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
    End Sub

    Private ReadOnly answered As New List(Of Form)

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        ' Mono leaves an answered message box owned by the window under it; were it finalized at exit
        ' after that window's fonts, the run would crash. So each is disposed once it has closed.
        For Each box In answered.Where(Function(f) Not f.Visible).ToList()
            answered.Remove(box)
            box.Dispose()
        Next
        For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible).ToList()
            If dialog.GetType().Name = "MessageBoxForm" Then
                Dim field = Function(name As String) dialog.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
                Messages.Add(CStr(field("msgbox_text")))
                Dim buttons = CType(field("msgbox_buttons"), MessageBoxButtons)
                dialog.DialogResult = If(buttons = MessageBoxButtons.YesNo OrElse buttons = MessageBoxButtons.YesNoCancel, Answer, DialogResult.OK)
                answered.Add(dialog)
            ElseIf dialog.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" Then
                AnswerFileDialog(dialog)
            Else
                Dim [step] = dialogSteps.FirstOrDefault(Function(s) s(dialog))
                If [step] IsNot Nothing Then dialogSteps.Remove([step])
            End If
        Next
    End Sub
End Module
