''' <summary>
''' What the tests share: the main window as the program opens it, the controller stand-in that
''' test.sh puts on CONTROLLER_PORT and its log, and the answers a user gives to a modal form.
''' </summary>
Public Module TestSupport

    Public ReadOnly Property ControllerPort As String
        Get
            Return Environment.GetEnvironmentVariable("CONTROLLER_PORT")
        End Get
    End Property

    ''' <summary>Shows frmMain's default instance, the one frmCommSettings reads.</summary>
    Public Function OpenMainForm() As frmMain
        Dim Main As frmMain = EldeRio.My.MyProject.Forms.frmMain
        Main.Show()
        Application.DoEvents()
        Return Main
    End Function

    ''' <summary>Empties the stand-in's log.</summary>
    Public Sub ClearControllerLog()
        IO.File.WriteAllText(Environment.GetEnvironmentVariable("CONTROLLER_LOG"), "")
    End Sub

    ''' <summary>The lines the stand-in received, once count of them have arrived or 5 s passed.</summary>
    Public Function ControllerReceived(ByVal count As Integer) As String()
        Dim Lines() As String = {}
        Dim Timer As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Do
            Lines = IO.File.ReadAllLines(Environment.GetEnvironmentVariable("CONTROLLER_LOG"))
            Application.DoEvents()
        Loop Until Lines.Length >= count Or Timer.ElapsedMilliseconds > 5000
        Return Lines
    End Function

    ''' <summary>
    ''' Runs act once ready() holds, checked every 50 ms while a wait pumps messages. Returns the
    ''' timer, for a test to stop when what it waits for may not come.
    ''' </summary>
    Public Function WhenReady(ByVal ready As Func(Of Boolean), ByVal act As Action) As Timer
        Dim Ticker As New Timer With {.Interval = 50}

        AddHandler Ticker.Tick,
            Sub()
                If ready() Then
                    Ticker.Stop()
                    act()
                End If
            End Sub
        Ticker.Start()
        Return Ticker
    End Function

    Private ReadOnly Answered As New Object

    ''' <summary>Runs answer once on the first open form titled title, as soon as it shows.</summary>
    Public Function WhenShown(ByVal title As String, ByVal answer As Action(Of Form)) As Timer
        Dim Found As Form = Nothing

        Return WhenReady(Function()
                      Found = Application.OpenForms.Cast(Of Form)().FirstOrDefault(
                          Function(Shown) Shown.Text = title AndAlso Shown.Tag IsNot Answered)
                      Return Found IsNot Nothing
                  End Function,
                  Sub()
                      Found.Tag = Answered
                      answer(Found)
                  End Sub)
    End Function

    ''' <summary>Clicks the button with this text anywhere on owner.</summary>
    Public Sub ClickButton(ByVal owner As Control, ByVal text As String)
        For Each Child As Control In owner.Controls
            If TypeOf Child Is Button AndAlso Child.Text = text Then
                CType(Child, Button).PerformClick()
                Return
            End If
            ClickButton(Child, text)
        Next
    End Sub

    ''' <summary>Answers a value prompt (InputBox) titled title with each text in turn.</summary>
    Public Sub AnswerPrompt(ByVal title As String, ByVal ParamArray texts() As String)
        If texts.Length = 0 Then Return
        WhenShown(title,
            Sub(Prompt)
                For Each Box As Control In Prompt.Controls
                    If TypeOf Box Is TextBox Then Box.Text = texts(0)
                Next
                AnswerPrompt(title, texts.Skip(1).ToArray())
                ClickButton(Prompt, "OK")
            End Sub)
    End Sub

    ''' <summary>Answers a file dialog titled title with the file name path and its button.</summary>
    Public Sub AnswerFileDialog(ByVal title As String, ByVal path As String, ByVal button As String)
        WhenShown(title,
            Sub(Dialog)
                ' Mono's file dialog holds the file type box, then the file name box.
                Dialog.Controls.OfType(Of ComboBox)().Where(Function(Box) Box.GetType() Is GetType(ComboBox))(1).Text = path
                ClickButton(Dialog, button)
            End Sub)
    End Sub

    ''' <summary>A path in the temporary folder where no file is yet.</summary>
    Public Function NewTempPath() As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".txt")
    End Function

    ''' <summary>Raises a left-button event (OnMouseUp, OnMouseDown) at height y on a control.</summary>
    Public Sub RaiseMouse(ByVal handler As String, ByVal target As Control, ByVal y As Integer)
        Dim Raise As Reflection.MethodInfo = GetType(Control).GetMethod(handler,
            Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Raise.Invoke(target, {New MouseEventArgs(MouseButtons.Left, 1, 10, y, 0)})
    End Sub

End Module

''' <summary>A test class that opens the main window for each test and closes it afterwards.</summary>
Public MustInherit Class MainWindowTest
    Implements IDisposable

    Protected ReadOnly Main As frmMain = OpenMainForm()

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Close()
    End Sub

End Class
