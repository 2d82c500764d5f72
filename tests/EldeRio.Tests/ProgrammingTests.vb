Public Class ProgrammingTests
    Inherits MainWindowTest

    <Fact>
    Public Sub ClicksAddCommandsBeforeEndWithWhatTheyNeedAndDeleteRemovesTheLast()
        Main.TabControl1.SelectedIndex = 1
        Main.rdoDualPump.Checked = True
        WhenReady(Function() Main.lbxAddress.Visible, Sub() Main.lbxAddress.SelectedIndex = 2)
        RaiseMouse("OnMouseUp", Main.rtbBaseCommands, 10)
        WhenReady(Function() Main.lbxAddress.Visible, Sub() Main.lbxAddress.SelectedIndex = 1)
        AnswerPrompt("Enter Command Data", "-5", "250.5")
        RaiseMouse("OnMouseUp", Main.rtbBaseCommands, 50)
        Main.rdoSinglePump.Checked = True
        WhenReady(Function() Main.lbxOutletNumber.Visible, Sub() Main.lbxOutletNumber.SelectedIndex = 2)
        WhenReady(Function() Main.lsbOnOff.Visible, Sub() Main.lsbOnOff.SelectedIndex = 1)
        RaiseMouse("OnMouseUp", Main.rtbBaseCommands, 130)

        Assert.Equal(String.Join(vbLf, "HOME(2)", "WITHDRAW(1,250.5)", "OUTLET(3,OFF)", "END"), Main.rtbCommandBuilder.Text)

        Main.btnDelete.PerformClick()
        Assert.Equal(String.Join(vbLf, "HOME(2)", "WITHDRAW(1,250.5)", "END"), Main.rtbCommandBuilder.Text)
    End Sub

    <Fact>
    Public Sub TransferOfABuiltProgramPassesTheCheckAndEnablesStart()
        Main.TabControl1.SelectedIndex = 1
        RaiseMouse("OnMouseUp", Main.rtbBaseCommands, 10)
        RaiseMouse("OnMouseUp", Main.rtbBaseCommands, 30)

        Main.btnTransfer.PerformClick()

        Assert.Equal(String.Join(vbLf, "HOME()", "FILL()", "END"), Main.rtbCommands.Text)
        Assert.False(Main.btnContinue.Visible)
        Assert.True(Main.btnStart.Enabled)
    End Sub

    <Fact>
    Public Sub SaveFileThenOpenFileBringsTheProgramBackUnchanged()
        Dim File As String = NewTempPath()
        Dim Program As String = String.Join(vbLf, "HOME()", "LOOP_START(2)", "FILL()", "LOOP_END()", "END")
        Main.TabControl1.SelectedIndex = 1
        Main.rtbCommandBuilder.Text = Program
        AnswerFileDialog("Save As", File, "Save")
        Main.mnuProgSaveFile.PerformClick()
        Main.rtbCommandBuilder.Text = ""
        AnswerFileDialog("Locate Syringe Pump File", File, "Open")

        Main.mnuProgOpenFile.PerformClick()

        Assert.Equal(Program, Main.rtbCommandBuilder.Text)
        IO.File.Delete(File)
    End Sub

    <Fact>
    Public Sub CommandListLetsTheMouseGoWhileItWaitsForTheAddress()
        Dim Held As Boolean = True
        Main.TabControl1.SelectedIndex = 1
        Main.rdoDualPump.Checked = True
        Main.rtbBaseCommands.Capture = True
        WhenReady(Function() Main.lbxAddress.Visible,
            Sub()
                Held = Main.rtbBaseCommands.Capture
                Main.lbxAddress.SelectedIndex = 1
            End Sub)

        RaiseMouse("OnMouseUp", Main.rtbBaseCommands, 10)

        Assert.False(Held)
        Assert.Equal("HOME(1)" & vbLf & "END", Main.rtbCommandBuilder.Text)
    End Sub

    <Fact>
    Public Sub UploadWritesEachLineToTheControllerAndTheNextHandshakeSkipsTheReplies()
        Main.TabControl1.SelectedIndex = 1
        Main.Jkem.CommPort = ControllerPort
        Main.rtbCommandBuilder.Text = String.Join(vbLf, "HOME()", "LOOP_START(2)", "FILL()", "LOOP_END()", "END")
        ClearControllerLog()

        Main.mnuUpload.PerformClick()

        Dim Sent() As String = {"READY()", "HOME()", "LOOP_START(2)", "FILL()", "LOOP_END()", "END"}
        Assert.Equal(Sent, ControllerReceived(Sent.Length))
        Dim Failure As Timer = WhenShown("Communications Failure", Sub(Box) ClickButton(Box, "OK"))
        Assert.True(Main.Jkem.ConnectToInfinity())
        Failure.Stop()
    End Sub

    <Fact>
    Public Sub UploadToAPortThatDoesNotOpenShowsItsMessageAndWritesNothing()
        Dim Shown As New List(Of String)
        Main.TabControl1.SelectedIndex = 1
        Main.Jkem.CommPort = ControllerPort & "-missing"
        Main.rtbCommandBuilder.Text = "HOME()" & vbLf & "END"
        Dim Answers() As Timer = {"Comm Port Error", "Communications Failure"}.Select(
            Function(Title) WhenShown(Title,
                Sub(Box)
                    Shown.Add(Box.Text)
                    ClickButton(Box, "OK")
                End Sub)).ToArray()

        Main.mnuUpload.PerformClick()

        Array.ForEach(Answers, Sub(Answer) Answer.Stop())
        Assert.Equal({"Comm Port Error"}, Shown)
        Assert.False(Main.Jkem.MyPort.IsOpen)
    End Sub

    <Fact>
    Public Sub ImmediateCommandIsBuiltSentAndAddedToTheHistory()
        Main.TabControl1.SelectedIndex = 2
        Main.Jkem.CommPort = ControllerPort
        ClearControllerLog()
        Main.btnImmedOpenComms.PerformClick()
        Assert.True(Main.rtbImmedCommands.Visible)

        AnswerPrompt("Enter Command Data", "9", "4")
        RaiseMouse("OnMouseUp", Main.rtbImmedCommands, 90)

        Assert.Equal({"READY()", "PORT(4)"}, ControllerReceived(2))
        Assert.StartsWith("PORT(4)", Main.rtbImmedHistory.Text)
    End Sub

End Class
