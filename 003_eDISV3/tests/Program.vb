Imports System.Reflection
Imports System.Threading

''' <summary>
''' Starts eDISV3 as its users do, through the program's own Main on a UI thread of its own, and
''' runs each test's steps on that thread. Modal message boxes raised by a step are answered (OK, or
''' Answer for a Yes/No box) and their text kept in Messages.
''' </summary>
Public Module Program
    Private uiThread As Thread
    Private marshal As Control
    Public ReadOnly Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes

    ''' <summary>Starts the program, unless it is running, and waits for its first window.</summary>
    Public Sub Start()
        If uiThread IsNot Nothing AndAlso uiThread.IsAlive Then Return
        Dim ready As New ManualResetEvent(False)
        uiThread = New Thread(
            Sub()
                marshal = New Control()
                marshal.CreateControl()
                Dim answering As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler answering.Tick, AddressOf AnswerMessageBoxes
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

    ''' <summary>Ends the program (as its exit button does) and waits for its thread to stop.</summary>
    Public Sub [Stop]()
        If uiThread Is Nothing OrElse Not uiThread.IsAlive Then Return
        Run(Sub() Application.Exit())
        uiThread.Join(10000)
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

    Public Function Run(Of T)(f As Func(Of T)) As T
        Try
            Return CType(marshal.Invoke(f), T)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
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
                Dim down As New KeyEventArgs(key)
                raise("OnKeyDown", down)
                If key = Keys.Enter OrElse key = Keys.Back OrElse (key >= Keys.A AndAlso key <= Keys.Z) OrElse (key >= Keys.D0 AndAlso key <= Keys.D9) Then
                    Dim c = If(key = Keys.Enter, ChrW(13), If(key = Keys.Back, ChrW(8), ChrW(key)))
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

    Private Sub AnswerMessageBoxes(sender As Object, e As EventArgs)
        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Dim field = Function(name As String) box.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
            Messages.Add(CStr(field("msgbox_text")))
            Dim buttons = CType(field("msgbox_buttons"), MessageBoxButtons)
            box.DialogResult = If(buttons = MessageBoxButtons.YesNo OrElse buttons = MessageBoxButtons.YesNoCancel, Answer, DialogResult.OK)
        Next
    End Sub
End Module
