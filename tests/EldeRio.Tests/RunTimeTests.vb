Public Class RunTimeTests
    Inherits MainWindowTest

    <Theory>
    <InlineData("PORT(9)", True)>
    <InlineData("PORT(2.5)", False)>
    <InlineData("DELAY_MS(250", False)>
    <InlineData("WITHDRAW(1000.0)", True)>
    <InlineData("WITHDRAW(2,1000.0)", False)>
    <InlineData("OUTLET(3,OFF)", True)>
    <InlineData("OUTLET(4,ON)", False)>
    <InlineData("LITERAL(abcd)", True)>
    <InlineData("LITERAL(abc)", False)>
    <InlineData("HOME(2)", False)>
    Public Sub SinglePumpSyntax(ByVal command As String, ByVal accepted As Boolean)
        Assert.Equal(accepted, Main.CommandExists(command, "Single").State)
    End Sub

    <Theory>
    <InlineData("HOME(2)", True)>
    <InlineData("HOME()", False)>
    <InlineData("PORT(2,4)", True)>
    <InlineData("PORT(9)", False)>
    <InlineData("PORT(x,4)", False)>
    <InlineData("WITHDRAW(2,1000.0)", True)>
    <InlineData("WITHDRAW(2,abc)", False)>
    <InlineData("OUTLET(1,2,ON)", True)>
    <InlineData("OUTLET(1,2,MAYBE)", False)>
    <InlineData("PAUSE()", True)>
    <InlineData("FOO()", False)>
    Public Sub MultiPumpSyntax(ByVal command As String, ByVal accepted As Boolean)
        Assert.Equal(accepted, Main.CommandExists(command, "Multiple").State)
    End Sub

    <Fact>
    Public Sub CheckPassesAGoodProgramAndShowsProgramOptionsAgain()
        Main.rtbCommands.Text = String.Join(vbLf, "HOME()", "PORT(9)", "DELAY_MS(250)", "WITHDRAW(1000.0)",
                                            "LOOP_START(3)", "LOOP_END()", "END")
        Main.TestCommandSyntex()

        Assert.True(Main.gbxProgOptions.Visible)
        Assert.False(Main.txbMessages.Visible)
        Assert.Equal("7", Main.txbNumCommands.Text)
    End Sub

    <Fact>
    Public Sub LoadProgramTakesACrLfFileThroughTheCheckAndEnablesStart()
        Dim File As String = NewTempPath()
        IO.File.WriteAllText(File, "HOME()" & vbCrLf & "DELAY_SEC(2)" & vbCrLf & "END" & vbCrLf)
        AnswerFileDialog("Locate Syringe Pump File", File, "Open")

        Main.mnuLoadProg.PerformClick()

        Assert.Equal("HOME()" & vbLf & "DELAY_SEC(2)" & vbLf & "END" & vbLf, Main.rtbCommands.Text)
        Assert.False(Main.btnContinue.Visible)
        Assert.True(Main.btnStart.Enabled)
        IO.File.Delete(File)
    End Sub

    <Fact>
    Public Sub SaveProgramWritesTheProgramWithCrLf()
        Dim File As String = NewTempPath()
        Main.rtbCommands.Text = "HOME()" & vbLf & "END"
        AnswerFileDialog("Save As", File, "Save")

        Main.mnuFile_Save.PerformClick()

        Assert.Equal("HOME()" & vbCrLf & "END", IO.File.ReadAllText(File))
        IO.File.Delete(File)
    End Sub

    <Fact>
    Public Sub CheckHighlightsABadLineAndGoesOnAfterContinue()
        Dim Highlighted As String = Nothing
        Main.rtbCommands.Text = String.Join(vbLf, "HOME()", "FOO()", "END")
        WhenReady(Function() Main.btnContinue.Visible,
            Sub()
                Highlighted = Main.rtbCommands.SelectedText
                Assert.False(Main.gbxProgOptions.Visible)
                Main.rtbCommands.Text = Main.rtbCommands.Text.Replace("FOO()", "BEEP()")
                Main.btnContinue.PerformClick()
            End Sub)

        Main.TestCommandSyntex()

        Assert.Equal("FOO()", Highlighted)
        Assert.False(Main.btnContinue.Visible)
        Assert.True(Main.gbxProgOptions.Visible)
    End Sub

    <Fact>
    Public Sub StartRunsNestedLoopsThroughTheControllerAndResetProgramEnablesStart()
        Main.Jkem.CommPort = ControllerPort
        Main.TabControl1.SelectedIndex = 1
        Main.rtbCommandBuilder.Text = String.Join(vbLf, "HOME()", "LOOP_START(2)", "WITHDRAW(100)", "LOOP_START(2)",
                                                  "DISPENSE(50)", "LOOP_END()", "LOOP_END()", "END", "FILL()")
        Main.btnTransfer.PerformClick()
        ClearControllerLog()
        WhenShown("", Sub(Complete) ClickButton(Complete, "OK"))

        Main.btnStart.PerformClick()

        Dim Sent() As String = {"READY()", "HOME()", "WITHDRAW(100)", "DISPENSE(50)", "DISPENSE(50)",
                                "WITHDRAW(100)", "DISPENSE(50)", "DISPENSE(50)"}
        Assert.Equal(Sent, ControllerReceived(Sent.Length))
        Assert.Equal("7", Main.txbNumCommands.Text)
        Assert.Equal(Sent.Skip(1), Main.rtbExecuted.Text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries))
        Assert.Equal("Reset Program", Main.btnPause.Text)
        Assert.False(Main.btnStart.Enabled)
        Assert.True(Main.mnuCommunications.Enabled)

        RaiseMouse("OnMouseDown", Main.btnPause, 5)
        Assert.True(Main.btnStart.Enabled)
        Assert.Equal("", Main.rtbExecuted.Text)
        Assert.Equal("Pause", Main.btnPause.Text)
    End Sub

    <Fact>
    Public Sub RestartCommunicationsReconnectsInsteadOfWaitingForTheReply()
        Main.Jkem.CommPort = ControllerPort
        Assert.True(Main.Jkem.ConnectToInfinity())
        ClearControllerLog()
        Main.mnuRestartComm.Enabled = True

        Main.mnuRestartComm.PerformClick()

        Assert.Equal("", Main.Jkem.Send("HOME()"))
        Assert.False(Main.Jkem.RestartFlag)
        Assert.True(Main.Jkem.MyPort.IsOpen)
        Assert.Contains("READY()", ControllerReceived(1))
    End Sub

    <Fact>
    Public Sub FailedHandshakeShowsItsMessage()
        Dim Shown As New List(Of String)
        ' A new pseudo-terminal's master opens as a port that nothing answers.
        Main.Jkem.CommPort = "/dev/ptmx"
        WhenShown("Communications Failure",
            Sub(Box)
                Shown.Add(Box.Text)
                ClickButton(Box, "OK")
            End Sub)

        Assert.False(Main.Jkem.ConnectToInfinity())
        Assert.Equal({"Communications Failure"}, Shown)
    End Sub

    <Theory>
    <InlineData("No", False)>
    <InlineData("Yes", True)>
    Public Sub ErrorReplyAsksWhetherToGoOn(ByVal answer As String, ByVal open As Boolean)
        Main.Jkem.CommPort = ControllerPort
        Assert.True(Main.Jkem.ConnectToInfinity())
        WhenShown("Error in Communications", Sub(Question) ClickButton(Question, answer))

        Assert.Equal("", Main.Jkem.Send("FOO()"))

        Assert.Equal(open, Main.Jkem.MyPort.IsOpen)
    End Sub

End Class
