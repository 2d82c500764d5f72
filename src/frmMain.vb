Imports System.IO

Public Class frmMain

    Public Jkem As New Workstation           'Variable that contains all jkem comm functions and properties
    Private NumCommands As Integer           'Counter for the number of commands sent to syringe pump
    Private ContinueFlag As Boolean          'Flag verifies the continue button is clicked before proceeding
    Private MyCommandState As New MessageClass  'used to check the syntex of a command

    '************************************************************************
    'Mainline
    '************************************************************************
    <STAThread()> Shared Sub Main()
        ' Runs the default instance of frmMain. An exception left unhandled in an event is shown in a
        ' ThreadExceptionDialog, as Windows does by default; Abort ends the program.
        AddHandler Application.ThreadException, Sub(s, e) If New ThreadExceptionDialog(e.Exception).ShowDialog() = DialogResult.Abort Then Application.Exit() : Environment.Exit(0)
        Application.Run(frmMain)
    End Sub

    '************************************************************************
    'Form Load Function
    '************************************************************************
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitImmediateTab() 'initialize immediate tab
        InitProgrammingTab() 'initialize programming tab
        LoadPreferences() 'load pump preferences

        'set the starting selection point for the title to the beginning and select a length of zero
        txbTitle.SelectionStart = 0
        ' The title box otherwise opens with its text selected.
        txbTitle.SelectionLength = 0

    End Sub

    '************************************************************************
    'LoadPreferences Sub - Function loads COM port preferences from ini file
    '************************************************************************
    Public Sub LoadPreferences()
        ' Preferences.txt beside the executable holds two lines: the port name, then the baud
        ' rate, as in "COM3" then "19200". Any failure, such as a missing file, a missing line or
        ' a non-numeric rate, lands in the Catch, which sets COM1 at 9600.
        Dim MySR As StreamReader       'Data stream to read preference file
        Dim MyString As String
        Dim ParseString() As String

        'Trap error and load default settings if reading error occurs
        Try
            'Open the file and read all data
            MySR = New System.IO.StreamReader(Application.StartupPath & "\" & "Preferences.txt")
            MyString = MySR.ReadToEnd()
            MySR.Close()
            'Replace carriage returns with nothing
            MyString = MyString.Replace(vbLf, "")
            'Split CRLF seperated data Into an array
            ParseString = MyString.Split(vbCr)
            'Load preferences to jkem object
            Jkem.CommPort = ParseString(0)
            ' CInt throws on non-numeric text, which sends control to the defaults.
            Jkem.BaudRate = CInt(ParseString(1))
            MySR.Close()
        Catch AllExceptions As Exception
            ' The failure is not shown to the user. The defaults apply without notice.
            Jkem.CommPort = "COM1"
            Jkem.BaudRate = 9600
        End Try
    End Sub

    '************************************************************************
    'SavePreferences Sub - Function saves COM port preferences in an ini file
    '************************************************************************
    Public Sub SavePreferences()
        ' Writes the two-line format LoadPreferences reads and overwrites the file. Exceptions are
        ' not caught here, so they propagate out of FormClosing.
        Dim MySW As StreamWriter      'data stream to write the file
        Dim MyString As String       'data string to write to the file

        'Open file fro writing
        MySW = New System.IO.StreamWriter(Application.StartupPath & "\" & "Preferences.txt")

        'Compile string to write
        MyString = Jkem.CommPort & vbCrLf
        MyString = MyString & Jkem.BaudRate.ToString & vbCrLf

        'Write the string to the file
        MySW.Write(MyString)
        ' Close flushes the writer. Without it the file may be left empty.
        MySW.Close()  'close the file

    End Sub

    '************************************************************************
    'btnStart_Click Sub - Runs the program in the program commands window
    '************************************************************************
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' Nothing changes if ConnectToInfinity returns False. The whole run happens inside this
        ' handler, and RunProgram returns only when the program ends.
        If Jkem.ConnectToInfinity Then
            ' Swith boxed to Start state
            mnuCommunications.Enabled = False
            txbMessages.Visible = False
            lblCurrentCommand.Visible = True
            txbCurrentCommand.Visible = True

            ' DoEvents during the run lets clicks through, so Load is disabled while rtbCommands
            ' is being read.
            btnOpenFile.Enabled = False

            ' btnPause_MouseDown is served through the DoEvents calls in RunProgram. "Pause" is
            ' the text it checks for.
            btnPause.Enabled = True
            btnPause.Text = "Pause"

            ' Disabled so that a click served by DoEvents cannot start RunProgram a second time.
            btnStart.Enabled = False
            btnStart.BackColor = Color.PaleGreen

            mnuRestartComm.Enabled = True

            'Clear the runtime program box and initialize command couter 
            NumCommands = 0

            'Execute the program commands
            RunProgram()

            btnOpenFile.Enabled = True
            mnuCommunications.Enabled = True

            'Switch button to start
            mnuRestartComm.Enabled = False

            ' btnPause_MouseDown branches on this text. "Reset Program" makes it re-enable Start.
            btnPause.Text = "Reset Program"
            btnStart.Enabled = False
            btnStart.BackColor = Color.PaleGreen

            lblCurrentCommand.Visible = False
            txbCurrentCommand.Visible = False

            ' Shown whether the program ended by END or by reaching the end of the text.
            MessageBox.Show("Progam Complete.", "", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    '************************************************************************
    'RunProgram Sub - Function Transmits commands as they are read from the  program window
    '************************************************************************
    Public Sub RunProgram()
        ' Walks rtbCommands one line at a time using LF positions. RichTextBox.Text separates
        ' lines with LF alone, so no CR is left on a command. Each line is highlighted and copied
        ' into txbCurrentCommand. From there it becomes a pause, ends the run when it is exactly
        ' "END", or goes to Jkem.Send. Lines are compared exactly, so extra spaces turn a keyword
        ' line into a plain send.
        Dim MyCursorPos As Integer : Dim MyStartPos As Integer  'Character poistion marker in the program window
        Dim TransmitNumber As Integer : Dim m As Integer

        'Initialize cursor position mark
        MyCursorPos = 0
        MyStartPos = 0

        'Clear the exicution window
        rtbExecuted.Text = ""

        'Test to see if the end of the program window was reached.  If so, the program is
        '  complete and the routine ends.
        While MyStartPos < rtbCommands.Text.Length

            'Read across current line of program until a carriage return
            '   is found and record it's position
            MyStartPos = rtbCommands.Text.IndexOf(vbLf, MyCursorPos)

            'Verify that another line of commands exists.  If not, than end
            '   the search for the carrage return by setting MyStartPos to the
            '   end of the program.
            If MyStartPos = -1 Then MyStartPos = rtbCommands.Text.Length

            'Initialize pointer for the start of the highlighted text and
            '  the ending point
            TransmitNumber = MyCursorPos
            m = 0

            'Position the cursor 20 lines below the highlighted command
            Do
                ' Looks ahead up to 21 line feeds (m runs 1..21) so that ScrollToCaret puts the
                ' caret below the current line and the following commands stay visible.
                TransmitNumber = rtbCommands.Text.IndexOf(vbLf, TransmitNumber + 1)
                If TransmitNumber = -1 Then
                    ' The last character of the text. The text is not empty here, because the
                    ' While test needs MyStartPos < Length.
                    TransmitNumber = rtbCommands.Text.Length - 1
                    Exit Do
                End If
                m = m + 1
            Loop Until m > 20

            ' A zero-length selection used only to scroll. The real highlight is set a few lines
            ' down.
            rtbCommands.Select(TransmitNumber, 0)
            rtbCommands.Focus()
            rtbCommands.ScrollToCaret()

            'Highlight the current command and remember the end of the line
            'Focus on to the visible portion of the control
            rtbCommands.Focus()
            ' For "HOME()\nEND": MyCursorPos 0 and LF at 6 select the 6 characters "HOME()". The
            ' cursor then moves to 7, the first character of "END".
            rtbCommands.Select(MyCursorPos, MyStartPos - MyCursorPos)
            'Move the cursor marker to the beginning of the next line
            MyCursorPos = MyStartPos + 1
            ' From here on the method works from txbCurrentCommand.Text, not from the selection.
            txbCurrentCommand.Text = rtbCommands.SelectedText

            'Test to see if the current command is the LOOP_START.  If so, enter the
            '   loop routine and run the inner program until the matching LOOP_END
            '   command is reached.  Upon completion of the inner program, start running
            '   program in the program list just after the matching LOOP_END command

            If String.Compare(txbCurrentCommand.Text, 0, "LOOP_START", 0, 10) = 0 Then
                ' Only the first 10 characters are compared, so "LOOP_START(5)" matches
                ' (case-sensitive). RunOuterLoop reads the count from txbCurrentCommand, so this
                ' call must come before that box is changed.
                MyCursorPos = RunOuterLoop(MyCursorPos)

                ' When the loop runs to the end of the text, nothing follows it. Returning here
                ' skips the dispatch and counting below.
                If MyCursorPos >= rtbCommands.Text.Length Then
                    Exit Sub
                End If

                'Read across current line of program until a carriage return
                '   is found and record it's position
                MyStartPos = rtbCommands.Text.IndexOf(vbLf, MyCursorPos)

                'Verify that another line of commands exists.  If not, than end
                '   the search for the carrage return by setting MyStartPos to the
                '   end of the program.
                If MyStartPos = -1 Then MyStartPos = rtbCommands.Text.Length

                'Highlight the current command and remember the end of the line
                'Focus on to the visible portion of the control
                rtbCommands.Focus()
                ' Fetches the line after the loop's LOOP_END so the shared code below handles it
                ' in this same pass.
                rtbCommands.Select(MyCursorPos, MyStartPos - MyCursorPos)
                'Move the cursor marker to the beginning of the next line
                MyCursorPos = MyStartPos + 1
                txbCurrentCommand.Text = rtbCommands.SelectedText

            End If

            'Update state of program
            Application.DoEvents()

            '==================================
            'Find command characterisitcs
            '==================================


            'Test to see if the current command is the PAUSE function
            ' If so, dispay a message box to stall the program.
            If txbCurrentCommand.Text = "PAUSE()" Then
                ' The modal box holds the run until OK is clicked. Nothing is sent for this line.
                MessageBox.Show("The program is paused in responce to the program command PAUSE().    Click OK to continue.", "Program Paused", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)

            ElseIf txbCurrentCommand.Text = "END" Then
                ' END stops the run at once without being counted or logged. Any text after it is
                ' ignored.
                Exit Sub

                'If the command is executable, pass it to the transmit function
            Else
                'Transmit command string to pump
                Jkem.Send(txbCurrentCommand.Text)

            End If

            'Increment command couter
            NumCommands = NumCommands + 1
            ' The count includes PAUSE() lines but not END.
            txbNumCommands.Text = NumCommands.ToString

            'Display command in the executed list box
            '  First, if list box is to full clear it
            If rtbExecuted.Text.Length > 30000 Then
                ' Keeps the log bounded. Past 30000 characters the first 15000 are dropped: a log
                ' of 30010 characters keeps its last 15010. The cut can fall mid-line.
                rtbExecuted.Text = rtbExecuted.Text.Substring(15000, rtbExecuted.Text.Length - 15000)
            End If
            rtbExecuted.Text = rtbExecuted.Text & txbCurrentCommand.Text & vbCrLf
            ' The caret is placed near the end so ScrollToCaret shows the newest entry.
            rtbExecuted.Select(rtbExecuted.Text.Length - 2, 0)
            ' This takes focus from rtbCommands. rtbCommands gets it back at the top of the next
            ' line, so its highlight shows again.
            rtbExecuted.Focus()
            rtbExecuted.ScrollToCaret()

            ' Left empty between commands.
            txbCurrentCommand.Text = ""

        End While

    End Sub

    ''' <summary>
    ''' Runs the body that follows a LOOP_START(n) line n times and returns the index just past the
    ''' LOOP_END line that closes it, where RunProgram resumes. start is the index of the first body
    ''' line. Each pass reads the body again from start and stops at the first line that begins with
    ''' LOOP_END. A LOOP_START inside the body is handed to RunInnerLoop, which has no LOOP_START
    ''' branch of its own, so loops are interpreted two levels deep.
    ''' </summary>
    Public Function RunOuterLoop(ByVal start As Integer) As Integer
        ' The count is read from txbCurrentCommand, which still holds the LOOP_START line. For
        ' "LOOP_START(12)" (14 chars), "(" is at 10, so this is 11 and the count substring is 14 -
        ' 11 - 1 = 2 chars, "12". CInt throws on text that is not a number, and nothing in this
        ' method catches it.
        Dim MyCurrentPosition As Integer   'Character pointer at the current position of the outer loop start command
        Dim TempStart As Integer           'recieves the current command startng character index.
        Dim TempEnd As Integer             'recieves the current command ending character index.
        ' For i = 1 To NumLoops makes no pass at all when the count is below 1.
        Dim NumLoops As Integer            'Counter defined by LOOP_START(x).   NumLoops is set to x.
        Dim i As Integer 'genral purposr iterator variable
        Dim m As Integer : Dim n As Integer 'general purpose variables used to index through the program

        'Find the loop begin command and record the next character following the 
        '  Open parenthese
        MyCurrentPosition = txbCurrentCommand.Text.IndexOf("(") + 1

        'Using the starting character of the open parenthese of the start loop command
        '   read in the number of loop passes will be executed.
        NumLoops = CInt(txbCurrentCommand.Text.Substring(MyCurrentPosition, txbCurrentCommand.Text.Length - MyCurrentPosition - 1))

        'Begin looping
        For i = 1 To NumLoops

            ' Every pass starts again at the first body line.
            TempStart = start
            ' This loop is left only through Exit While on a LOOP_END line.
            While True

                'Read across current line of program until a carriage return
                '   is found and record it's position
                TempEnd = rtbCommands.Text.IndexOf(vbLf, TempStart)

                'Verify that another line of commands exists.  If not, than end
                '   the search for the carrage return by setting TempEnd to the
                '   end of the program.
                If TempEnd = -1 Then TempEnd = rtbCommands.Text.Length

                'Initialize pointer for the start of the highlighted text and
                '  the ending point
                m = TempStart
                ' The same look-ahead as in RunProgram: up to 21 line feeds past the current line,
                ' so the view scrolls ahead of the highlighted command.
                n = 0

                'Position the cursor 20 lines below the highlighted command
                Do
                    m = rtbCommands.Text.IndexOf(vbLf, m + 1)
                    If m = -1 Then
                        m = rtbCommands.Text.Length - 1
                        Exit Do
                    End If
                    n = n + 1
                Loop Until n > 20

                rtbCommands.Select(m, 0)
                rtbCommands.Focus()
                rtbCommands.ScrollToCaret()

                'Highlight the current command and remember the end of the line
                'Focus on to the visible portion of the control
                rtbCommands.Focus()
                ' Selects the line without its LF. TempStart then moves to the first character of
                ' the next line.
                rtbCommands.Select(TempStart, TempEnd - TempStart)
                'Move the cursor marker to the beginning of the next line
                TempStart = TempEnd + 1
                txbCurrentCommand.Text = rtbCommands.SelectedText

                'Test to see if the current command is the LOOP_START.  If so, enter the
                '   loop routine and run the inner program until the matching LOOP_END
                '   command is reached.  Upon completion of the inner program, start running
                '   program in the program list just after the matching LOOP_END command

                If String.Compare(txbCurrentCommand.Text, 0, "LOOP_START", 0, 10) = 0 Then
                    ' RunInnerLoop reads its own count from txbCurrentCommand, which holds this
                    ' nested LOOP_START line at this point. It returns the index just past the
                    ' nested LOOP_END, and the line found there is read at once below.
                    TempStart = RunInnerLoop(TempStart)

                    'Read across current line of program until a carriage return
                    '   is found and record it's position
                    TempEnd = rtbCommands.Text.IndexOf(vbLf, TempStart)

                    'Verify that another line of commands exists.  If not, than end
                    '   the search for the carrage return by setting TempEnd to the
                    '   end of the program.
                    If TempEnd = -1 Then TempEnd = rtbCommands.Text.Length

                    'Highlight the current command and remember the end of the line
                    'Focus on to the visible portion of the control
                    rtbCommands.Focus()
                    rtbCommands.Select(TempStart, TempEnd - TempStart)
                    'Move the cursor marker to the beginning of the next line
                    TempStart = TempEnd + 1
                    ' The line that follows a nested loop may be this loop's own LOOP_END, which
                    ' the test below catches in the same step.
                    txbCurrentCommand.Text = rtbCommands.SelectedText

                End If

                'Test to see if the current command is the LOOP_END which
                '   terminates the loop.    If it is, execute the innerloop
                '   once
                If String.Compare(txbCurrentCommand.Text, 0, "LOOP_END", 0, 8) = 0 Then

                    ' LOOP_END is neither sent, counted nor logged. Only the first 8 characters
                    ' are compared, so "LOOP_END()" matches.
                    Exit While

                End If

                'Test to see if the current command is the PAUSE function
                ' If so, dispay a message box to stall the program.
                Application.DoEvents()

                If txbCurrentCommand.Text = "PAUSE()" Then
                    MessageBox.Show("The program is paused in responce to the program command PAUSE().    Click OK to continue.", "Program Paused", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                ElseIf txbCurrentCommand.Text = "END" Then
                    'Add to command counter
                    NumCommands = NumCommands + 1
                Else
                    'Transmit command string to pump
                    Jkem.Send(txbCurrentCommand.Text)
                End If

                'Increment command couter
                NumCommands = NumCommands + 1
                txbNumCommands.Text = NumCommands.ToString

                'Display command in the executed list box
                '  First, if list box is to full clear it
                If rtbExecuted.Text.Length > 30000 Then
                    rtbExecuted.Text = rtbExecuted.Text.Substring(15000, rtbExecuted.Text.Length - 15000)
                End If
                rtbExecuted.Text = rtbExecuted.Text & txbCurrentCommand.Text & vbCrLf
                rtbExecuted.Select(rtbExecuted.Text.Length - 2, 0)
                rtbExecuted.Focus()
                rtbExecuted.ScrollToCaret()

            End While

        Next

        ' Index just past the last LOOP_END line. When that line is the last in the text, with no
        ' LF after it, TempEnd was Length, so this returns Length + 1, which RunProgram's ">=
        ' Length" test treats as the end of the program.
        Return TempStart
    End Function

    ''' <summary>
    ''' The same walk as RunOuterLoop, one level down. There is no LOOP_START branch here, so a
    ''' LOOP_START line in this body goes to Jkem.Send like any other command.
    ''' </summary>
    Public Function RunInnerLoop(ByVal start As Integer) As Integer
        ' The count comes from the nested LOOP_START text in txbCurrentCommand. It is parsed the
        ' same way: the characters between "(" and the final character.
        Dim MyCurrentPosition As Integer   'Character pointer at the current position of the outer loop start command
        Dim TempStart As Integer           'recieves the current command startng character index.
        Dim TempEnd As Integer             'recieves the current command ending character index.
        Dim NumLoops As Integer            'Counter defined by LOOP_START(x).   NumLoops is set to x.
        Dim i As Integer 'genral purposr iterator variable
        Dim m As Integer : Dim n As Integer 'general purpose variables used to index through the program

        'Find the loop begin command and record the next character following the 
        '  Open parenthese
        MyCurrentPosition = txbCurrentCommand.Text.IndexOf("(") + 1

        'Using the starting character of the open parenthese of the start loop command
        '   read in the number of loop passes will be executed.
        NumLoops = CInt(txbCurrentCommand.Text.Substring(MyCurrentPosition, txbCurrentCommand.Text.Length - MyCurrentPosition - 1))

        'Begin looping
        For i = 1 To NumLoops

            ' Each pass starts again at the first line after the nested LOOP_START.
            TempStart = start
            While True

                'Read across current line of program until a carriage return
                '   is found and record it's position
                TempEnd = rtbCommands.Text.IndexOf(vbLf, TempStart)

                'Verify that another line of commands exists.  If not, than end
                '   the search for the carrage return by setting TempEnd to the
                '   end of the program.
                If TempEnd = -1 Then TempEnd = rtbCommands.Text.Length

                'Initialize pointer for the start of the highlighted text and
                '  the ending point
                m = TempStart
                n = 0

                'Position the cursor 20 lines below the highlighted command
                Do
                    m = rtbCommands.Text.IndexOf(vbLf, m + 1)
                    If m = -1 Then
                        m = rtbCommands.Text.Length - 1
                        Exit Do
                    End If
                    n = n + 1
                Loop Until n > 20

                rtbCommands.Select(m, 0)
                rtbCommands.Focus()
                rtbCommands.ScrollToCaret()

                'Highlight the current command and remember the end of the line
                'Focus on to the visible portion of the control
                rtbCommands.Focus()
                rtbCommands.Select(TempStart, TempEnd - TempStart)
                'Move the cursor marker to the beginning of the next line
                TempStart = TempEnd + 1
                txbCurrentCommand.Text = rtbCommands.SelectedText

                'Test to see if the current command is the LOOP_END which
                '   terminates the loop.    If it is, execute the innerloop
                '   once
                If String.Compare(txbCurrentCommand.Text, 0, "LOOP_END", 0, 8) = 0 Then
                    ' Returning here leaves TempStart on the line after this LOOP_END, which is
                    ' the value the caller resumes from.
                    Exit While
                End If

                'Test to see if the current command is the PAUSE function
                ' If so, dispay a message box to stall the program.
                Application.DoEvents()

                If txbCurrentCommand.Text = "PAUSE()" Then
                    MessageBox.Show("The program is paused in responce to the program command PAUSE().    Click OK to continue.", "Program Paused", MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
                ElseIf txbCurrentCommand.Text = "END" Then
                    'Add to command counter
                    NumCommands = NumCommands + 1
                Else
                    'Transmit command string to pump
                    Jkem.Send(txbCurrentCommand.Text)
                End If

                'Increment command couter
                NumCommands = NumCommands + 1
                txbNumCommands.Text = NumCommands.ToString

                'Display command in the executed list box
                '  First, if list box is to full clear it
                If rtbExecuted.Text.Length > 30000 Then
                    rtbExecuted.Text = rtbExecuted.Text.Substring(15000, rtbExecuted.Text.Length - 15000)
                End If
                rtbExecuted.Text = rtbExecuted.Text & txbCurrentCommand.Text & vbCrLf
                rtbExecuted.Select(rtbExecuted.Text.Length - 2, 0)
                rtbExecuted.Focus()
                rtbExecuted.ScrollToCaret()
            End While

        Next

        ' Index just past the nested LOOP_END line, or Length + 1 when that line ends the text.
        Return TempStart
    End Function

    '************************************************************************
    'btnOpenFile Sub - Opens command window
    '************************************************************************
    Private Sub btnOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFile.Click
        Dim myFile As New OpenFileDialog
        Dim myStreamReader As StreamReader

        'Disable programming on the run tab
        rtbCommands.ReadOnly = True
        txbCurrentCommand.Visible = False

        'Open program file
        myFile.Title = "Locate Syringe Pump File"

        If myFile.ShowDialog() = DialogResult.OK Then
            'reset the command list box
            rtbCommands.Text = ""
            'Open the file for reading
            myStreamReader = New StreamReader(myFile.FileName)
            'Load file into command list box
            ' Mono's RichTextBox keeps a CR LF as it is given, so each CR is dropped here.
            rtbCommands.Text = myStreamReader.ReadToEnd.Replace(vbCrLf, vbLf)
            myStreamReader.Close()

            myStreamReader = Nothing
            myFile = Nothing

            'Test the syntex of the program file
            TestCommandSyntex()

            'delay resetting start button until the syntex is verified
            btnStart.Enabled = True
            btnStart.BackColor = Color.LimeGreen

        End If

    End Sub

    '************************************************************************
    'TestCommandSyntex Sub - Reads in a program file and verifies syntex of program
    '************************************************************************
    Public Sub TestCommandSyntex()
        ' Checks every line of rtbCommands with CommandExists for the pump type chosen on the
        ' Programming tab. On an error it highlights the line, makes the box editable and waits
        ' for Continue, then checks again from a few lines earlier. It returns only when every
        ' line passes. gbxProgOptions stays hidden until then, so Load and Start cannot be used.
        Dim TempEnd As Integer           'reads in the end of the current command string
        Dim TempStart As Integer      'reads in the start of the current command string
        Dim myMessageState As New MessageClass
        Dim SysString As String = ""

        'Verify whether system is dual or multipump system.  Defines Sysstring "Single" or "Multiple"
        If rdoSinglePump.Checked Then
            ' CommandExists compares against these exact strings.
            SysString = "Single"
        Else
            SysString = "Multiple"
        End If
        'Initialize looping conditions for parsing program
        TempStart = 0 : TempEnd = 0 : ContinueFlag = True
        ' Reset command Counter
        NumCommands = 0

        'Desable program options while testing syntex
        gbxProgOptions.Visible = False

        '   1) Test for command existance and absense of errors
        While TempEnd < rtbCommands.Text.Length - 2

            'Read across current line of program until a carriage return
            '   is found and record it's position
            TempEnd = rtbCommands.Text.IndexOf(vbLf, TempStart)

            'Verify that another line of commands exists.  If not, than end
            '   the search for the carrage return by setting TempEnd to the
            '   end of the program.
            If TempEnd = -1 Then TempEnd = rtbCommands.Text.Length

            ' The highlight shows only while the box has focus, so Focus comes before Select.
            rtbCommands.Focus()
            rtbCommands.Select(TempStart, TempEnd - TempStart)
            'Try reading the current line as a jkem command
            TempStart = TempEnd + 1
            ' SelectedText is the line without its LF. The loop stops once the last LF is within 2
            ' characters of the end: for "HOME()\nEND\n" (11 chars) the LF after END is at 10,
            ' which is not below 9, so the empty tail is never checked.
            myMessageState = CommandExists(rtbCommands.SelectedText, SysString)

            'If the function returns a false, the current command is not correct
            ' Resolve the syntax error before continuing
            If myMessageState.State = False Then
                rtbCommands.Focus()
                rtbCommands.ScrollToCaret()

                txbMessages.Text = "There is a syntax error in the highlighted command." & vbCrLf _
                                   & vbCrLf & "Correct the error in the Commands Windows " _
                                   & "and then click the Continue button."

                txbMessages.Visible = True
                ' Editing is allowed only while an error is waiting to be fixed.
                rtbCommands.ReadOnly = False
                btnContinue.Visible = True
                ContinueFlag = False

                'Stay in the loop until the conditions are met for fixing the syntax error
                While ContinueFlag = False
                    ' DoEvents keeps the form live, so the user can edit and click Continue.
                    ' btnContinue_Click sets ContinueFlag.
                    Application.DoEvents()
                End While

                'Disable continue button
                btnContinue.Visible = False


                'Set the current command pointer to 4 up from the error message to correct the display
                If TempEnd >= 40 Then
                    ' After an edit, positions may have shifted. The check backs up 40 characters
                    ' from the start of the next line and resumes at the line after the LF found
                    ' there. With TempStart 100, the search starts at 60. If no LF is found,
                    ' IndexOf gives -1 and the check restarts at 0.
                    TempStart = rtbCommands.Text.IndexOf(vbLf, TempStart - 40) + 1
                Else
                    TempStart = 0
                End If
            End If

            'Increment the command counter
            NumCommands = NumCommands + 1
            ' Lines checked again after a fix are counted again, so this can exceed the number of
            ' lines.
            txbNumCommands.Text = NumCommands.ToString

        End While
        'Enable program options
        gbxProgOptions.Visible = True

    End Sub

    '************************************************************************
    'CommandExists function - accepts command string as a function argument.
    ' Returns true or false whether string exists in the jkem object.
    ' Accepts the system argument "single" or "multiple" to verify that the
    '    commands are correct for that system
    '************************************************************************
    Public Function CommandExists(ByVal command As String, ByVal system As String) As MessageClass
        ' Accepted forms. With "Single": HOME(), FILL(), BEEP(), WARNING(), PAUSE(), LOOP_END()
        ' and END exactly. PORT(n), DELAY_MS(n), DELAY_SEC(n) and LOOP_START(n) take an integer.
        ' WITHDRAW(x), DISPENSE(x) and RATE(x) take a number. OUTLET(n,ON|OFF) needs n in 1..3.
        ' LITERAL(...) needs at least 4 characters inside. Otherwise the address comes first:
        ' HOME(a), FILL(a), PORT(a,n), WITHDRAW(a,x), OUTLET(a,n,ON|OFF). Names are matched with
        ' StartsWith and are case-sensitive.
        Dim MySubString As String  'substring of the argument of the current function
        Dim StringLength As Integer 'length of the substring
        Dim StartReader As Integer 'start of the substring that makes up the argument

        'set default message state class
        MyCommandState.State = False

        ' Any exception below, such as Substring with a negative length when a comma is missing,
        ' is swallowed. State then stays False and Message keeps whatever was set before the
        ' failure.
        Try
            ' Any value other than "Single" gets the address-first rules, so the dual and
            ' multi-pump systems share them.
            If system = "Single" Then
                'Test command for seven commands that require no arguments
                If command = "HOME()" Or _
                    command = "FILL()" Or _
                    command = "BEEP()" Or _
                    command = "WARNING()" Or _
                    command = "PAUSE()" Or _
                    command = "LOOP_END()" Or _
                    command = "END" Then

                    'Command is a valid command
                    MyCommandState.State = True

                    'test command for five commands that require an integer value
                ElseIf command.StartsWith("PORT") Or _
                    command.StartsWith("DELAY_MS") Or _
                    command.StartsWith("DELAY_SEC") Or _
                    command.StartsWith("LOOP_START") Then
                    'check to see that the last character of the argument
                    '  is a closing parenthese.  If not, report syntex error
                    If Not command.EndsWith(")") Then
                        MyCommandState.Message = "Closing parenthese is missing."

                        'Evaluate the substring argument to see that it is
                        '   a valid integer and not a floating point number
                    Else
                        ' For "DELAY_MS(250)" (13 chars), "(" is at 8, so StartReader is 9 and
                        ' StringLength is 13 - 9 - 1 = 3, giving "250".
                        StartReader = command.IndexOf("(") + 1
                        StringLength = command.Length - StartReader - 1
                        MySubString = command.Substring(StartReader, StringLength)
                        'if the substring string is a valid integer, the command
                        '  as passed is a valid command.

                        If GeneralCode.IsInteger(MySubString, Int32.MinValue, Int32.MaxValue) Then
                            MyCommandState.State = True

                        Else
                            MyCommandState.Message = "The only arguement allowed inside of the parenthese is an integer value."
                        End If
                    End If

                ElseIf command.StartsWith("WITHDRAW") Or _
                        command.StartsWith("DISPENSE") Or _
                        command.StartsWith("RATE") Then
                    'Check to see if the command contains a valid open parentiese
                    'Extract the substring and see that it is an integer with value
                    '    greater than 0 (for WITHDRAW and DISPENSE or a floating point
                    '    value great than 0 (for RATE).

                    If Not command.EndsWith(")") Then
                        MyCommandState.Message = "Closing parenthese is missing."
                    Else
                        'Extract the substring
                        StartReader = command.IndexOf("(") + 1
                        StringLength = command.Length - StartReader - 1
                        ' The bounds passed are the full Double range. The 0 lower bound used when
                        ' building these commands is applied only in GetValue.
                        MySubString = command.Substring(StartReader, StringLength)

                        'If substring is an integer, the command is reconized
                        If GeneralCode.Isdouble(MySubString, Double.MinValue, Double.MaxValue) Then
                            MyCommandState.State = True
                        Else
                            MyCommandState.Message = "The only arguement allowed inside of the parenthese is an integer or floating point value."
                        End If
                    End If

                ElseIf command.StartsWith("OUTLET") Then
                    'Find the substrings that define the first argument which must 
                    ' be an integer between 1 and 3 and the second arguement which must
                    ' be "ON" or "OFF"
                    If Not command.EndsWith(")") Then
                        MyCommandState.Message = "Closing parenthese is missing."
                    Else
                        ' Set before parsing so that every failure below, including a caught
                        ' Substring exception, reports this text.
                        MyCommandState.Message = "Parameters to command OUTLET are incorrect"
                        StartReader = command.IndexOf("(") + 1
                        ' For "OUTLET(2,ON)", "(" is at 6 and the first "," is at 8, so the outlet
                        ' substring is the 1 character "2".
                        StringLength = command.IndexOf(",") - StartReader
                        MySubString = command.Substring(StartReader, StringLength)
                        ' The range 1..3 matches the items "1", "2", "3" in lbxOutletNumber.
                        If GeneralCode.IsInteger(MySubString, 1, 3) Then
                            If command.Contains("ON)") Or _
                                    command.Contains("OFF)") Then
                                MyCommandState.State = True
                            End If
                        End If
                    End If

                ElseIf command.StartsWith("LITERAL") Then
                    If Not command.EndsWith(")") Then
                        MyCommandState.Message = "Closing parenthese is missing."
                    Else
                        StartReader = command.IndexOf("(") + 1
                        StringLength = command.Length - StartReader - 1
                        ' Here the length excludes the closing parenthesis: "LITERAL(abcd)" gives
                        ' 13 - 8 - 1 = 4.
                        If StringLength >= 4 Then  'check that the substring exists
                            MyCommandState.State = True
                        Else : MyCommandState.Message = "Invalid literal command."
                        End If
                    End If

                Else : MyCommandState.Message = "Non-Existing command."
                End If


            Else
                ' In this branch HOME and FILL carry an address, so they are not exact-match
                ' commands.
                If command = "BEEP()" Or _
                        command = "WARNING()" Or _
                        command = "PAUSE()" Or _
                        command = "LOOP_END()" Or _
                        command = "END" Then

                    MyCommandState.State = True

                ElseIf command.StartsWith("HOME") Or _
                        command.StartsWith("FILL") Or _
                        command.StartsWith("DELAY_SEC") Or _
                        command.StartsWith("DELAY_MS") Or _
                        command.StartsWith("LOOP_START") Then

                    If Not command.EndsWith(")") Then
                        MyCommandState.Message = "Closing parenthese is missing."

                    Else
                        'Extract the substring
                        StartReader = command.IndexOf("(") + 1
                        ' For "HOME(2)", StartReader is 5 and StringLength is 7 - 5 - 1 = 1,
                        ' giving the address "2".
                        StringLength = command.Length - StartReader - 1
                        MySubString = command.Substring(StartReader, StringLength)
                        'If substring is an integer, the command is reconized
                        If GeneralCode.IsInteger(MySubString, Int32.MinValue, Int32.MaxValue) Then
                            MyCommandState.State = True

                        Else
                            MyCommandState.Message = "The only arguement allowed inside of the parenthese is the syringe pump address"
                        End If
                    End If

                ElseIf command.StartsWith("PORT") Then

                    If Not command.EndsWith(")") Then
                        MyCommandState.Message = "Closing parenthese is missing."
                    Else
                        'Get the pump address substring
                        StartReader = command.IndexOf("(") + 1
                        ' For "PORT(2,4)", the address runs from index 5 up to the "," at 6 ("2").
                        ' The port runs from 7 up to the ")" at 8 ("4").
                        StringLength = command.IndexOf(",") - StartReader
                        MySubString = command.Substring(StartReader, StringLength)

                        'Test to see if the address is a valid integer
                        If GeneralCode.IsInteger(MySubString, Int32.MinValue, Int32.MaxValue) Then
                            'Now test second portion of port command for validity
                            StartReader = command.IndexOf(",") + 1
                            ' The first ")" ends the second argument.
                            StringLength = command.IndexOf(")") - StartReader
                            MySubString = command.Substring(StartReader, StringLength)

                            'Test to see that the port number is a valid integer
                            If GeneralCode.IsInteger(MySubString, Int32.MinValue, Int32.MaxValue) Then
                                'Both substrings are valid, so the port command is acceptable
                                MyCommandState.State = True
                            Else : MyCommandState.Message = "The port number must be an integer value.  Example: PORT(2,4)."
                            End If

                        Else
                            MyCommandState.Message = "The pump address must be an integer value.   Example: PORT(2,4)"
                        End If
                    End If

                ElseIf command.StartsWith("WITHDRAW") Or _
                        command.StartsWith("DISPENSE") Or _
                        command.StartsWith("RATE") Then

                    If Not command.EndsWith(")") Then
                        MyCommandState.Message = "Closing parenthese is missing."
                    Else
                        'Get the pump address substring
                        StartReader = command.IndexOf("(") + 1
                        ' The address is everything between "(" and the first comma. With no comma
                        ' this length goes negative and Substring throws into the Catch.
                        StringLength = command.IndexOf(",") - StartReader
                        MySubString = command.Substring(StartReader, StringLength)

                        'Test to see if the address is a valid integer
                        If GeneralCode.IsInteger(MySubString, Int32.MinValue, Int32.MaxValue) Then
                            'get the pump withdraw rate or volume and test to see
                            'if it is either a floating point or an integer depending
                            'on which command is passed as arguments.
                            StartReader = command.IndexOf(",") + 1
                            ' For "WITHDRAW(2,1000.0)" this takes "1000.0", the text between the
                            ' first comma and the first ")".
                            StringLength = command.IndexOf(")") - StartReader
                            MySubString = command.Substring(StartReader, StringLength)

                            'Test value as a double number
                            If GeneralCode.Isdouble(MySubString, Double.MinValue, Double.MaxValue) Then
                                MyCommandState.State = True
                            Else : MyCommandState.Message = "The arguement after the pump address in the command must be an integer or floating point value.  Example: WITHDRAW(2,1000.0)"
                            End If
                        Else : MyCommandState.Message = "The pump address must be an integer value.  Example: WITHDRAW(2,1000.0)"
                        End If

                    End If

                ElseIf command.StartsWith("OUTLET") Then

                    If Not command.EndsWith(")") Then
                        MyCommandState.Message = "Closing parenthese is missing."
                    Else
                        ' Preset so that a missing second comma, which makes Substring throw,
                        ' still reports this text.
                        MyCommandState.Message = "The parameters for command OUTLET() are incorrect."
                        'Get the pump address substring and make sure it is an integer
                        StartReader = command.IndexOf("(") + 1
                        StringLength = command.IndexOf(",") - StartReader
                        MySubString = command.Substring(StartReader, StringLength)
                        If GeneralCode.IsInteger(MySubString, Int32.MinValue, Int32.MaxValue) Then
                            'get the pump outlt number substring and verify that it is an integer
                            StartReader = command.IndexOf(",") + 1
                            ' For "OUTLET(1,2,ON)", StartReader is 9 after the first comma and the
                            ' next comma is at 10, giving the outlet "2". The remainder from 11
                            ' must be exactly "ON)" or "OFF)".
                            StringLength = command.IndexOf(",", StartReader) - StartReader
                            MySubString = command.Substring(StartReader, StringLength)

                            ' The outlet here may be any integer, while the single-pump rule
                            ' limits it to 1..3.
                            If GeneralCode.IsInteger(MySubString, Int32.MinValue, Int32.MaxValue) Then
                                'Verify the on or off state of the outlet
                                If command.Substring(command.IndexOf(",", StartReader) + 1) = "ON)" Or _
                                    command.Substring(command.IndexOf(",", StartReader) + 1) = "OFF)" Then
                                    MyCommandState.State = True
                                End If
                            End If
                        End If

                    End If

                ElseIf command.StartsWith("LITERAL") Then
                    If Not command.EndsWith(")") Then
                        MyCommandState.Message = "Closing parenthese is missing."
                    Else
                        StartReader = command.IndexOf("(") + 1
                        ' Here the length includes the closing parenthesis, so three characters
                        ' inside already pass.
                        StringLength = command.Length - StartReader
                        If StringLength >= 4 Then  'check that the substring exists
                            MyCommandState.State = True
                        Else : MyCommandState.Message = "Invalid command structure of literal command."
                        End If
                    End If
                Else : MyCommandState.Message = "Non-existing command."
                End If
            End If
        Catch ey As Exception
            'Return the default class value of false
        End Try

        ' Returns the form-level MyCommandState, not a new object.
        Return MyCommandState

    End Function

    '************************************************************************
    'btnPause_MouseDown() Sub - handles pushing the pause button on the 
    ' runtime tab
    '************************************************************************
    Private Sub btnPause_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPause.MouseDown

        'If program is running, pause the program
        If btnPause.Text = "Pause" Then
            ' While running, this modal box is opened from inside a DoEvents call, so RunProgram
            ' does not continue until OK is clicked.
            MessageBox.Show("Program Paused.  Click OK to continue.  " & _
                            "To exit the program, choose File -> Exit", "Program Paused", _
                            MessageBoxButtons.OK, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1)
        Else
            'Enable the start button and reset the program
            btnStart.Enabled = True
            btnStart.BackColor = Color.LimeGreen
            'Clear the executed window
            rtbExecuted.Text = ""
            btnPause.Text = "Pause"

        End If


    End Sub

    '************************************************************************
    'File_Exit() Sub - Handles exiting from the program
    '************************************************************************
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ' Close raises FormClosing, which closes the port and saves the preferences.
        Close()
    End Sub

    '************************************************************************
    'frmMain_FormClosing() Sub - Handles closing the port if the program 
    ' is stopped and closes the form
    '************************************************************************
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        'Close port and save current preferences to settings file
        Jkem.MyPort.Close()
        ' Saves whatever Jkem.CommPort and Jkem.BaudRate hold at closing.
        SavePreferences()

    End Sub


    '************************************************************************
    'mnuCommunications_Click() Sub - Handles opening up the communications form
    '************************************************************************
    Private Sub mnuCommunications_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommunications.Click
        ' Modal dialog. Forms shown with ShowDialog are not disposed on close, hence the Dispose
        ' below.
        Dim dlg As frmCommSettings

        'Create instance of dialogue object
        dlg = New frmCommSettings

        'Show Dialog Window
        dlg.ShowDialog()
        'Release Dialog Object
        dlg.Dispose()
    End Sub

    '************************************************************************
    'btnContinue_Click() Sub - Lets the syntax test continue after the
    ' highlighted command was corrected
    '************************************************************************
    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        ' Ends the wait in TestCommandSyntex. TestCommandSyntex sets the flag to True at its
        ' start, so a stray click has no effect.
        ContinueFlag = True
    End Sub

    '************************************************************************
    'TabControl1_SelectedIndexChanged() Sub - Enables the menus that belong
    ' to the selected tab
    '************************************************************************
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        'Disable/Enable different tabs for different tabs
        If TabControl1.SelectedIndex = 0 Then
            ' Tab 0 is Run Time, 1 is Programming and 2 is Immediate. File Save writes
            ' rtbCommands, so it is enabled only on Run Time.
            mnuFile_Save.Enabled = True
            mnuProgramming.Enabled = False
        ElseIf TabControl1.SelectedIndex = 1 Then
            mnuFile_Save.Enabled = False
            mnuProgramming.Enabled = True
        Else
            mnuFile_Save.Enabled = False
            mnuProgramming.Enabled = False
        End If
    End Sub

    '************************************************************************
    'mnuProgOpenFile_Click() Sub - function loads a program file from the
    ' file menu on the programming tab
    '************************************************************************
    Private Sub mnuProgOpenFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProgOpenFile.Click
        Dim myFile As New OpenFileDialog
        Dim myStreamReader As StreamReader

        'Open program file
        myFile.Title = "Locate Syringe Pump File"

        If myFile.ShowDialog() = DialogResult.OK Then
            'reset the command list window
            rtbCommandBuilder.Text = ""
            'Open the file for reading
            myStreamReader = New StreamReader(myFile.FileName)
            'Load file into command list box
            rtbCommandBuilder.Text = myStreamReader.ReadToEnd.Replace(vbCrLf, vbLf)
            myStreamReader.Close()

            myStreamReader = Nothing

            'Enable start button on the runtime tab
            btnStart.Enabled = True
            btnStart.BackColor = Color.LimeGreen
        End If

    End Sub

    '************************************************************************
    'mnuProgSaveFile_Click() Sub - Saves the program file at the current
    ' location on the programming tab
    '************************************************************************
    Private Sub mnuProgSaveFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProgSaveFile.Click
        Dim myFileDialog As New SaveFileDialog
        Dim myFile As StreamWriter
        Dim MyString As String

        myFileDialog.Filter = "txt files (*.txt)|*.txt"
        If myFileDialog.ShowDialog() = DialogResult.OK Then
            ' SaveFileDialog asks before replacing an existing file by default. The Replace below
            ' turns RichTextBox's LF-only breaks into CRLF for the file.
            myFile = New StreamWriter(myFileDialog.FileName)
            'Change line endings from \r to \r\n
            MyString = rtbCommandBuilder.Text.Replace(vbLf, vbCrLf)
            ' Save under tab 1
            myFile.Write(MyString)
            myFile.Close()
            myFile = Nothing
            myFileDialog = Nothing

        End If
    End Sub

    '************************************************************************
    'mnuUpload_Click() Sub - Handles uploading the program to the infinity controller
    ' instead of executing it.
    '************************************************************************
    Private Sub mnuUpload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUpload.Click
        ' Sends rtbCommandBuilder line by line to the controller instead of running it. The Run
        ' Time tab is shown during the syntax check so its highlighting is visible.
        Dim CommandsArray() As String
        Dim MyLine As String
        ' Split separators. Builder text has only LF breaks, so each entry is one line.
        Dim LineDelay As Char() = {vbLf, vbCr}

        'Upload commands to infinty controller by display file first tab
        TabControl1.SelectedIndex = 0

        'Test the syntex of the program file
        TestCommandSyntex()

        'Switch to the second tab (programming tab)
        TabControl1.SelectedIndex = 1

        'Establish infinity controller communication; without it nothing is written
        If Not Jkem.ConnectToInfinity() Then Exit Sub

        'Break commands into array and send to infinity controller
        CommandsArray = rtbCommandBuilder.Text.Split(LineDelay)
        For Each MyLine In CommandsArray
            'Add delay 
            GeneralCode.DelayMS(5)
            ' In TestMode nothing is written, and the wait of Jkem.RobotDelayMS takes the place of
            ' the transfer.
            If Jkem.TestMode = False Then
                ' Written straight to MyPort with a CR, not through Jkem.Send, so loop and pause
                ' lines reach the controller as text.
                Jkem.MyPort.Write(MyLine & vbCr)
            Else
                GeneralCode.DelayMS(Jkem.RobotDelayMS)
            End If
        Next

    End Sub

    Private Sub mnuLoadProg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLoadProg.Click
        ' The menu item reuses the button's handler.
        Call btnOpenFile_Click(sender, e)
    End Sub

    '************************************************************************
    'mnuSave_Click() Sub - Saves the program file at the current
    ' location on the runtime tab
    '************************************************************************
    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile_Save.Click
        Dim myFileDialog As New SaveFileDialog
        Dim myFile As StreamWriter
        Dim MyString As String

        myFileDialog.Filter = "txt files (*.txt)|*.txt"
        If myFileDialog.ShowDialog() = DialogResult.OK Then
            myFile = New StreamWriter(myFileDialog.FileName)
            'Change line endings from \r to \r\n
            MyString = rtbCommands.Text.Replace(vbLf, vbCrLf)
            ' Save under tab 1
            myFile.Write(MyString)
            myFile.Close()
            myFile = Nothing
            myFileDialog = Nothing

        End If

    End Sub

    '************************************************************************
    'btnDelete_Click() Sub - deletes the last command in the programming tab's
    ' program construction window.
    '************************************************************************
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Removes the command just above the final "END" line. For "HOME()\nFILL()\nEND" the last
        ' LF is at 13 and the one before it at 6, so the 7 characters "FILL()\n" starting at 7 are
        ' removed, leaving "HOME()\nEND".
        Dim TempEnd As Integer      'End pointer of a commmand line
        Dim TempStart As Integer    'start pointer of a command line

        TempEnd = rtbCommandBuilder.Text.LastIndexOf(vbLf)
        TempStart = TempEnd
        'Find rhte first carriage return above the end of the last line
        Do
            TempStart = TempStart - 1
            ' Reaching index 0 means the line starts at the start of the text. -1 plus the +1
            ' below gives 0.
            If TempStart = 0 Then
                TempStart = -1
                Exit Do
            End If
        Loop Until rtbCommandBuilder.Text.Chars(TempStart) = vbLf

        'adjust start  index up one line
        TempStart = TempStart + 1
        'Find length of string to excise
        TempEnd = TempEnd - TempStart + 1
        ' The length includes the line's own LF, so the next line moves up into its place.
        rtbCommandBuilder.Text = rtbCommandBuilder.Text.Remove(TempStart, TempEnd)

    End Sub

    '************************************************************************
    'rtbBaseCommand_MouseLeave() Sub - de-selects a highlighted programming command
    '************************************************************************
    Private Sub rtbBaseCommands_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbBaseCommands.MouseLeave
        rtbBaseCommands.DeselectAll()
    End Sub

    '************************************************************************
    'rtbBaseCommand_MouseMove() Sub - Highlights each command line as we move
    ' the pointer though the window
    '************************************************************************
    Private Sub rtbBaseCommands_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbBaseCommands.MouseMove
        ' Lines are taken as 20 pixels tall, matching the 12-point font set in the designer. Only
        ' offsets 5..15 inside each band highlight a line, the same band MouseUp accepts, so the
        ' highlighted line is the one a release would pick.
        Dim TempY As Integer           ' pointer to corresponding line number
        Dim TempStart As Integer       'Starting text poistion index to highlight
        Dim TempEnd As Integer         'Ending text posisition index to highlight

        'Temp line returns true if the pointer is within the bounds corresponding to a 
        ' single line
        TempY = e.Y Mod 20
        ' Focus is needed for the selection to show.
        rtbBaseCommands.Focus()
        If TempY >= 5 And TempY <= 15 Then
            'Find the postion of the of the character that begins the line
            'Record the starting character and highlgight
            'Find the first carriage return after this index and find the
            ' last character of the selected line.
            TempStart = rtbBaseCommands.GetFirstCharIndexFromLine _
                (rtbBaseCommands.GetLineFromCharIndex _
                (rtbBaseCommands.GetCharIndexFromPosition(e.Location)))

            ' The end of the line under the pointer, or the end of the text for the last line.
            TempEnd = rtbBaseCommands.Text.IndexOf(ControlChars.Lf, TempStart)
            If TempEnd = -1 Then TempEnd = rtbBaseCommands.Text.Length
            'Highlight the current command and remember the end of the line
            'Focus on to the visible portion of the control
            rtbBaseCommands.Select(TempStart, TempEnd - TempStart)
        Else
            ' Near a band edge nothing is highlighted, because a release there does nothing.
            rtbBaseCommands.Select(0, 0)
        End If

    End Sub

    '************************************************************************
    'rtbBaseCommand_MouseUp() Sub - transfers the selected command line from the
    ' "base command" to the "program construction window" on the programming tab.
    ' It also places the selected line in the text box above the command line to
    ' add input parameters
    '************************************************************************
    Private Sub rtbBaseCommands_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbBaseCommands.MouseUp
        ' Mono's RichTextBox keeps the mouse capture from MouseDown until this handler returns, so
        ' while it waits for a list selection the next click would come back here; let it go.
        CType(sender, Control).Capture = False
        ' Each base command line is taken as a 20-pixel band. Row = e.Y \ 20, and only offsets
        ' 5..15 inside a band count, the same band MouseMove highlights. y = 47 gives row 2
        ' (WITHDRAW), offset 7, accepted. y = 58 gives offset 18 and is ignored. The Case numbers
        ' follow the line order in InitProgrammingTab.
        Dim TempX As Integer     'pointer to corresponding row number
        Dim TempY As Integer     'pointer to corresponding line number

        'Find row and line numbers of selected text when the mouse is released
        TempY = e.Y \ 20
        TempX = e.Y Mod 20

        'Test to determine if the mouse release occured within the bounds of the text
        'box &  transfer test 
        If TempX >= 5 And TempX <= 15 Then

            'Based on the which line is selected, map that value over and show it in the
            ' text box above the "Base Command"  text window.  Depending on the command
            ' either load in a constant, read the pump syste, or call the GetAddress
            ' function that prompkts the user for the pump address

            'This switch statement fills the text box above the commnd programming screen
            Select Case TempY

                Case 0 'Command HOME()
                    If rdoSinglePump.Checked Then
                        txbData.Text = "HOME()"
                    Else
                        txbData.Text = "HOME()"
                        ' GetAddress(False) rewrites everything after "(", turning "HOME()" into
                        ' "HOME(2)".
                        GetAddress(False)
                    End If
                Case 1   'Command FILL()
                    If rdoSinglePump.Checked Then
                        txbData.Text = "FILL()"
                    Else
                        txbData.Text = "FILL()"
                        GetAddress(False)
                    End If
                Case 2 'Command WITHDRAW()
                    txbData.Text = "WITHDRAW()"
                    If rdoSinglePump.Checked Then
                        ' The 0D literal selects the Double overload, so decimal volumes are
                        ' accepted.
                        GetValue(0D, Double.MaxValue, "Enter volume to withdraw in microliters")
                    Else
                        ' GetAddress(True) leaves "WITHDRAW(2,)". GetValue then replaces the final
                        ' ")" with the value plus ")", giving "WITHDRAW(2,500)".
                        If GetAddress(True) >= 0 Then
                            GetValue(0D, Double.MaxValue, "Enter volume to withdraw in microliters")
                        End If
                    End If
                Case 3 'Command DISPENSE()
                    txbData.Text = "DISPENSE()"
                    If rdoSinglePump.Checked Then
                        GetValue(0D, Double.MaxValue, "Enter volume to dispense in microliters")
                    Else
                        If GetAddress(True) >= 0 Then
                            GetValue(0D, Double.MaxValue, "Enter volume to dispense in microliters")
                        End If
                    End If
                Case 4 'Command PORT()

                    txbData.Text = "PORT()"
                    If rdoSinglePump.Checked Then
                        ' Both bounds are Integer literals, so the Integer overload applies and
                        ' the port must be 1..8.
                        GetValue(1, 8, "Enter Port number.")
                    Else
                        If GetAddress(True) >= 0 Then
                            GetValue(1, 8, "Enter Port number.")
                        End If
                    End If
                Case 5 'Command RATE()
                    txbData.Text = "RATE()"
                    If rdoSinglePump.Checked Then
                        GetValue(0D, Double.MaxValue, "Enter the rate to withdraw and dispense" _
                                 & " at in units of ml/minute")
                    Else
                        If GetAddress(True) >= 0 Then
                            GetValue(0D, Double.MaxValue, "Enter the rate to withdraw and dispense" _
                                     & " at in units of ml/minute")
                        End If
                    End If
                Case 6 'Command OUTLET()
                    txbData.Text = "OUTLET()"
                    If rdoSinglePump.Checked Then
                        ' "OUTLET()" becomes "OUTLET(2)", then "OUTLET(2,)", then "OUTLET(2,ON)".
                        ' Each step inserts before the first ")".
                        GetOutletNumber()
                        InsertComma()
                        GetValueOnOff()
                    Else
                        ' Starts from "OUTLET(1,)", so the steps below give "OUTLET(1,2,ON)", the
                        ' three-part form CommandExists expects.
                        GetAddress(True)
                        GetOutletNumber()
                        InsertComma()
                        GetValueOnOff()
                    End If

                Case 7 'COMMAND DELYAY_MS()
                    txbData.Text = "DELAY_MS()"
                    ' Delays take no address in either system.
                    GetValue(1, 32000, "Enter the number of milliseconds to delay")
                Case 8 'COMMAND DELAY_SEC()
                    txbData.Text = "DELAY_SEC()"
                    GetValue(1, 32000, "Enter the number of seconds to delay.")
                Case 9 'COMMAND BEEP()
                    txbData.Text = "BEEP()"
                Case 10 'WARNING()
                    txbData.Text = "WARNING()"
                Case 11 'PAUSE()
                    txbData.Text = "PAUSE()"
                Case 12 'LITERAL()
                    txbData.Text = "LITERAL()"
                    GetValue("Enter the LITERAL command.   Example: /1A12000R")
                Case 13 'LOOP()
                    txbData.Text = "LOOP_START()"
                    GetValue(1, Int32.MaxValue, "Enter the number of loop passes.")
                Case 14 'END()
                    ' Written with parentheses because CommandExists accepts only the exact text
                    ' "LOOP_END()".
                    txbData.Text = "LOOP_END()"
            End Select

            'Run a last minute check to make sure that we have nothing blank
            If txbData.Text <> "" Then
                ' The builder always ends with "END". The last 3 characters, the END written last
                ' time, are cut off and written back after the new command. A cancelled entry left
                ' txbData empty and is skipped by the test above.
                If rtbCommandBuilder.Text.Length > 3 Then
                    rtbCommandBuilder.Text = rtbCommandBuilder.Text.Substring _
                        (0, rtbCommandBuilder.Text.Length - 3) & txbData.Text & vbLf & "END"
                Else
                    rtbCommandBuilder.Text = txbData.Text & vbLf & "END"
                End If

                ' Moves the caret to the end so the newest line scrolls into view.
                rtbCommandBuilder.Select(rtbCommandBuilder.Text.Length - 1, 0)
                rtbCommandBuilder.ScrollToCaret()

                'Clear the contents of the data box
                txbData.Text = ""
            End If

        End If

    End Sub

    '************************************************************************
    'InsertComma() Sub - the last command in a function call is assured of having
    '  the parenthese.  If the function call requires additional parameters, this
    ' function places a comma before the closing parenthese
    '************************************************************************
    Public Sub InsertComma()
        txbData.Text = txbData.Text.Insert(txbData.Text.IndexOf(")"), ",")
    End Sub

    '************************************************************************
    'GetAddress() - Waits and accepts the user selection of the pump address
    ' either 0 through 3
    '************************************************************************
    Public Function GetAddress(ByVal insertComma As Boolean) As Integer
        ' Waits for a click in lbxAddress. The index equals the address, because the list always
        ' starts with "0, ..." followed by "1", "2" and so on. Only the dual and multi-pump
        ' branches call this, and their CheckedChanged handlers fill the list.
        Dim MyAddress As Integer

        'Disable Base Command Window
        rtbBaseCommands.Enabled = False
        'Prepare Screen Display to Receive Address
        lblInstructions.Text = "Select the pump address"
        ' rtbBaseCommands is disabled while waiting, so no second command can start building
        ' during the DoEvents loop.
        lblInstructions.Visible = True
        txbData.Visible = True
        lblCommand.Visible = True
        lblAddress.Visible = True
        lbxAddress.Visible = True

        'Wait for Address Selection
        Do
            'Read Selection Index
            MyAddress = lbxAddress.SelectedIndex
            ' Ends on the first selection. The index is then reset to -1 so the next call waits
            ' again instead of returning at once.
            Application.DoEvents()
        Loop Until MyAddress <> -1

        'Reset Selection Index
        lbxAddress.SelectedIndex = -1

        'Add comma to end if requested
        If insertComma Then
            'Assign pump ID to command text box for dual system
            txbData.Text = txbData.Text.Substring(0, txbData.Text.IndexOf("(") + 1) & MyAddress.ToString & ",)"
        Else
            ' Everything after "(" is replaced, including the old ")", so "HOME()" becomes "HOME("
            ' & "2" & ")".
            txbData.Text = txbData.Text.Substring(0, txbData.Text.IndexOf("(") + 1) & MyAddress.ToString & ")"
        End If

        'Prepare for Return
        lblAddress.Visible = False
        lbxAddress.Visible = False
        lblInstructions.Visible = False
        txbData.Visible = False
        lblCommand.Visible = False
        'Re-Enable Base Command Window
        rtbBaseCommands.Enabled = True

        ' Always 0 or above, since the wait loop never ends on -1.
        Return MyAddress
    End Function

    '************************************************************************
    'GetValueOnOff() - Waits and accepts the user selection of on or off
    '************************************************************************
    Public Sub GetValueOnOff()
        Dim MyAddress As Integer = 8


        'Disable Base Command Window
        lblInstructions.Text = "Select the outlet state."
        lblInstructions.Visible = True
        txbData.Visible = True
        lblCommand.Visible = True
        rtbBaseCommands.Enabled = False
        ' The list is placed at the instruction label, 45 pixels to its left, with its heading 20
        ' pixels above the list.
        lsbOnOff.Location = lblInstructions.Location
        lsbOnOff.Left = lsbOnOff.Left - 45
        lblOnOffState.Location = lsbOnOff.Location
        lblOnOffState.Top = lblOnOffState.Top - 20
        lblOnOffState.Visible = True
        lsbOnOff.Visible = True

        'Wait for Address Selection
        Do
            'Read Selection Index
            MyAddress = lsbOnOff.SelectedIndex
            Application.DoEvents()
        Loop Until MyAddress <> -1

        'Reset Selection Index
        lsbOnOff.SelectedIndex = -1

        'Print value to text box
        If MyAddress = 0 Then
            ' Index 0 is "ON" and 1 is "OFF", as in the designer items.
            txbData.Text = txbData.Text.Insert(txbData.Text.IndexOf(")"), "ON")
        Else
            txbData.Text = txbData.Text.Insert(txbData.Text.IndexOf(")"), "OFF")
        End If

        'Retore to original setup
        lblOnOffState.Visible = False
        lsbOnOff.Visible = False
        rtbBaseCommands.Enabled = True
        txbData.Visible = False
        lblCommand.Visible = False
        lblInstructions.Visible = False

    End Sub

    '************************************************************************
    'GetOutletNumber() - Waits and accepts the user selection of the outlet
    ' number.  Either 1, 2, or 3.
    '************************************************************************
    Public Sub GetOutletNumber()
        Dim MyAddress As Integer = 8

        'Disable Base Command Window
        lblInstructions.Text = "Select the outlet number to operate on."
        lblInstructions.Visible = True
        txbData.Visible = True
        lblCommand.Visible = True
        rtbBaseCommands.Enabled = False
        lbxOutletNumber.Location = lblInstructions.Location
        lbxOutletNumber.Left = lbxOutletNumber.Left - 45
        lblOutletNumber.Location = lbxOutletNumber.Location
        lblOutletNumber.Top = lblOutletNumber.Top - 20
        lblOutletNumber.Visible = True
        lbxOutletNumber.Visible = True

        'Wait for Outlet Number Selection
        Do
            'Read Selection Index
            MyAddress = lbxOutletNumber.SelectedIndex
            ' Waits for a click. The item at index 0 is "1", so the value written is SelectedIndex
            ' + 1.
            Application.DoEvents()
        Loop Until MyAddress <> -1

        'Reset Selection Index
        lbxOutletNumber.SelectedIndex = -1

        'Print value to text box
        txbData.Text = txbData.Text.Insert(txbData.Text.IndexOf(")"), (MyAddress + 1).ToString)

        'Retore to original setup
        lblOutletNumber.Visible = False
        lbxOutletNumber.Visible = False
        rtbBaseCommands.Enabled = True
        txbData.Visible = False
        lblCommand.Visible = False
        lblInstructions.Visible = False

    End Sub

    '************************************************************************
    'GetValue Sub - Function allows the user to enter the LITERAL string 
    '************************************************************************
    Public Overloads Sub GetValue(ByRef prompt As String)
        ' Reads the LITERAL text. InputBox returns "" both on Cancel and on OK with nothing typed,
        ' and both clear txbData so nothing is added. Entries of 1 to 3 characters prompt again.
        Dim Done As Boolean : Dim TextString As String
        Done = False

        rtbBaseCommands.Enabled = False
        lblInstructions.Text = "Enter the LITERAL command string"
        lblInstructions.Visible = True
        txbData.Visible = True
        lblCommand.Visible = True

        'Enter number to be returned
        While Done = False
            'Display anf input box to get the command string.
            Dim p1 As Point = Me.rtbBaseCommands.PointToScreen(Me.rtbBaseCommands.Location)
            ' PointToScreen of the control's own Location counts Location twice. Subtracting
            ' Location.X leaves the control's screen left edge, and adding Width + 10 places the
            ' box 10 pixels to the right of it.
            p1.X = p1.X - Me.rtbBaseCommands.Location.X + Me.rtbBaseCommands.Width + 10
            Dim p2 As Point = Me.txbData.PointToScreen(Me.txbData.Location)
            ' Likewise, this places the box 20 pixels below txbData's bottom edge.
            p2.Y = p2.Y - Me.txbData.Location.Y + Me.txbData.Height + 20

            TextString = InputBox(prompt, "Enter Literal String", "", p1.X, p2.Y)

            If TextString = "" Then  'Cancel button clicked
                'Reset text display
                txbData.Text = ""
                Done = True
            ElseIf TextString.Length >= 4 Then  'Insert string if it exists
                ' Replaces the final ")", so "LITERAL()" becomes "LITERAL(" & text & ")".
                txbData.Text = txbData.Text.Substring(0, txbData.Text.Length - 1) & TextString & ")"
                Done = True
            End If
        End While

        lblInstructions.Visible = False
        txbData.Visible = False
        lblCommand.Visible = False
        rtbBaseCommands.Enabled = True
    End Sub

    '************************************************************************
    'GetValue Sub - Function allows the user to enter an integer value between a 
    '  min adn max value
    '************************************************************************
    Public Overloads Sub GetValue(ByVal min As Integer, ByVal max As Integer, ByRef prompt As String)
        ' Values that are not integers or fall outside min..max prompt again. The text is inserted
        ' exactly as typed.
        Dim Done As Boolean : Dim TextString As String
        Done = False

        rtbBaseCommands.Enabled = False
        lblInstructions.Text = "Input Function Data"
        lblInstructions.Visible = True
        lblCommand.Visible = True
        txbData.Visible = True

        'Enter number to be returned
        While Done = False
            'Display anf input box to get the command string.
            Dim p1 As Point = Me.rtbBaseCommands.PointToScreen(Me.rtbBaseCommands.Location)
            p1.X = p1.X - Me.rtbBaseCommands.Location.X + Me.rtbBaseCommands.Width + 10
            Dim p2 As Point = Me.txbData.PointToScreen(Me.txbData.Location)
            p2.Y = p2.Y - Me.txbData.Location.Y + Me.txbData.Height + 20

            TextString = InputBox(prompt, "Enter Command Data", "", p1.X, p2.Y)
            '  If the Cancel button is clicked, reset text box contents
            If TextString = "" Then
                txbData.Text = ""
                Done = True
                'Add contents of string to the data text box
            ElseIf GeneralCode.IsInteger(TextString, min, max) Then
                txbData.Text = txbData.Text.Substring(0, txbData.Text.Length - 1) & TextString & ")"
                Done = True
            End If
        End While

        lblInstructions.Visible = False
        txbData.Visible = False
        lblCommand.Visible = False
        rtbBaseCommands.Enabled = True

    End Sub

    '************************************************************************
    'GetValue Sub - Function allows the user to enter a double value between a 
    '  min adn max value and returns it to the calling function.
    '************************************************************************
    Public Overloads Sub GetValue(ByVal min As Double, ByVal max As Double, ByRef prompt As String)
        ' The same as the Integer overload, except that the entry is checked with Isdouble.
        Dim Done As Boolean : Dim TextString As String
        Done = False

        rtbBaseCommands.Enabled = False
        lblInstructions.Text = "Input Function Data"
        lblInstructions.Visible = True
        txbData.Visible = True
        lblCommand.Visible = True

        'Enter number to be returned
        While Done = False
            'Display anf input box to get the command string.
            Dim p1 As Point = Me.rtbBaseCommands.PointToScreen(Me.rtbBaseCommands.Location)
            p1.X = p1.X - Me.rtbBaseCommands.Location.X + Me.rtbBaseCommands.Width + 10
            Dim p2 As Point = Me.txbData.PointToScreen(Me.txbData.Location)
            p2.Y = p2.Y - Me.txbData.Location.Y + Me.txbData.Height + 20

            TextString = InputBox(prompt, "Enter Command Data", "", p1.X, p2.Y)
            '  If the Cancel button is clicked, reset text box contents
            If TextString = "" Then
                txbData.Text = ""
                Done = True
                'Add contents of string to the data text box
            ElseIf GeneralCode.Isdouble(TextString, min, max) Then
                txbData.Text = txbData.Text.Substring(0, txbData.Text.Length - 1) & TextString & ")"
                Done = True
            End If
        End While

        lblInstructions.Visible = False
        txbData.Visible = False
        lblCommand.Visible = False
        rtbBaseCommands.Enabled = True
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck, so the lists are rebuilt only on check. Dual
    ''' addresses are 0 (both), 1 and 2. The list is sized to 3 rows plus 10 pixels. The Immediate
    ''' tab's list is rebuilt as well.
    ''' </summary>
    Private Sub rdoDualPump_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDualPump.CheckedChanged
        If rdoDualPump.Checked Then
            lbxAddress.BeginUpdate()
            lbxAddress.Items.Clear()
            lbxAddress.Items.Add("0, Both pumps.")
            lbxAddress.Items.Add("1")
            lbxAddress.Items.Add("2")
            lbxAddress.Height = lbxAddress.ItemHeight * 3 + 10
            lbxAddress.EndUpdate()

            lsbImmedAddress.BeginUpdate()
            lsbImmedAddress.Items.Clear()
            lsbImmedAddress.Items.Add("0, Both pumps.")
            lsbImmedAddress.Items.Add("1")
            lsbImmedAddress.Items.Add("2")
            lsbImmedAddress.Height = lsbImmedAddress.ItemHeight * 3 + 10
            lsbImmedAddress.EndUpdate()
        End If

    End Sub

    ''' <summary>
    ''' Sixteen addresses, 0 (all) through 15, sized to 16 rows plus 10 pixels.
    ''' </summary>
    Private Sub rdoMultiPump_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoMultiPump.CheckedChanged
        Dim m As Integer

        If rdoMultiPump.Checked Then
            lbxAddress.BeginUpdate()
            lbxAddress.Items.Clear()
            lbxAddress.Items.Add("0, All pumps.")
            For m = 1 To 15
                lbxAddress.Items.Add(m.ToString)
            Next
            lbxAddress.Height = lbxAddress.ItemHeight * 16 + 10
            lbxAddress.EndUpdate()

            lsbImmedAddress.BeginUpdate()
            lsbImmedAddress.Items.Clear()
            lsbImmedAddress.Items.Add("0, All pumps.")
            For m = 1 To 15
                lsbImmedAddress.Items.Add(m.ToString)
            Next
            lsbImmedAddress.Height = lsbImmedAddress.ItemHeight * 16 + 10
            lsbImmedAddress.EndUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the Run Time program with the builder text. The Run Time tab is shown first so the
    ''' syntax check's highlighting is visible. Start is enabled only after the check returns, which
    ''' means every line passed.
    ''' </summary>
    Private Sub btnTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransfer.Click
        rtbCommands.Text = rtbCommandBuilder.Text

        'Switch tab to the runtime tab
        TabControl1.SelectedIndex = 0

        'Test the syntex of the newly placed programming commands
        TestCommandSyntex()

        'Fix beginning properties of the start and 
        btnStart.Enabled = True
        btnStart.BackColor = Color.LimeGreen

    End Sub

    Private Sub mnuTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTransfer.Click
        btnTransfer_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The order of these lines defines the Case numbers in rtbBaseCommands_MouseUp. Adding or
    ''' moving a command needs both changed together.
    ''' </summary>
    Private Sub InitProgrammingTab()
        'Initialize Base Command Window
        rtbBaseCommands.Text = "HOME()" _
            & vbCrLf & "FILL()" _
            & vbCrLf & "WITHDRAW()" _
            & vbCrLf & "DISPENSE()" _
            & vbCrLf & "PORT()" _
            & vbCrLf & "RATE()" _
            & vbCrLf & "OUTLET()" _
            & vbCrLf & "DELAY_MS()" _
            & vbCrLf & "DELAY_SEC()" _
            & vbCrLf & "BEEP()" _
            & vbCrLf & "WARNING()" _
            & vbCrLf & "PAUSE()" _
            & vbCrLf & "LITERAL()" _
            & vbCrLf & "LOOP_START()" _
            & vbCrLf & "LOOP_END()"

    End Sub

    Private Sub rtbImmedCommands_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbImmedCommands.MouseLeave
        rtbImmedCommands.DeselectAll()
    End Sub

    Private Sub rtbImmedCommands_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbImmedCommands.MouseMove
        Dim TempY As Integer           ' pointer to corresponding line number
        Dim TempStart As Integer       'Starting text poistion index to highlight
        Dim TempEnd As Integer         'Ending text posisition index to highlight

        'Temp line returns true if the pointer is within the bounds corresponding to a 
        ' single line
        TempY = e.Y Mod 20
        rtbImmedCommands.Focus()
        If TempY >= 5 And TempY <= 15 Then
            'Find the postion of the of the character that begins the line
            'Record the starting character and highlgight
            'Find the first carriage return after this index and find the
            ' last character of the selected line.
            TempStart = rtbImmedCommands.GetFirstCharIndexFromLine _
                (rtbImmedCommands.GetLineFromCharIndex _
                (rtbImmedCommands.GetCharIndexFromPosition(e.Location)))

            TempEnd = rtbImmedCommands.Text.IndexOf(ControlChars.Lf, TempStart)
            If TempEnd = -1 Then TempEnd = rtbImmedCommands.Text.Length
            'Highlight the current command and remember the end of the line
            'Focus on to the visible portion of the control
            rtbImmedCommands.Select(TempStart, TempEnd - TempStart)
        Else
            rtbImmedCommands.Select(0, 0)
        End If

    End Sub

    ''' <summary>
    ''' The same band mapping as the Programming tab, for Cases 0..10 only. The built command is
    ''' sent at once through Jkem.Send and is not syntax-checked.
    ''' </summary>
    Private Sub rtbImmedCommands_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtbImmedCommands.MouseUp
        ' Mono's RichTextBox keeps the mouse capture from MouseDown until this handler returns, so
        ' while it waits for a list selection the next click would come back here; let it go.
        CType(sender, Control).Capture = False
        Dim TempX As Integer     'pointer to corresponding row number
        Dim TempY As Integer     'pointer to corresponding line number

        'Find row and line numbers of selected text when the mouse is released
        TempY = e.Y \ 20
        TempX = e.Y Mod 20

        'Test to determine if the mouse release occured within the bounds of the text
        'box &  transfer test 
        If TempX >= 5 And TempX <= 15 Then

            'Based on the which line is selected, map that value over and show it in the
            ' text box above the "Base Command"  text window.  Depending on the command
            ' either load in a constant, read the pump syste, or call the GetAddress
            ' function that prompkts the user for the pump address

            'This switch statement fills the text box above the commnd programming screen
            Select Case TempY

                Case 0 'Command HOME()
                    If rdoImmedSingle.Checked Then
                        txbImmedCom.Text = "HOME()"
                    Else
                        txbImmedCom.Text = "HOME()"
                        ImmedGetAddress(False)
                    End If
                Case 1   'Command FILL()
                    If rdoImmedSingle.Checked Then
                        txbImmedCom.Text = "FILL()"
                    Else
                        txbImmedCom.Text = "FILL()"
                        ImmedGetAddress(False)
                    End If
                Case 2 'Command WITHDRAW()
                    txbImmedCom.Text = "WITHDRAW()"
                    If rdoImmedSingle.Checked Then
                        GetImmedValue(0D, Double.MaxValue, "Enter volume to withdraw in microliters")
                    Else
                        ' ImmedGetAddress returns nothing, so the value prompt always follows.
                        ImmedGetAddress(True)
                        GetImmedValue(0D, Double.MaxValue, "Enter volume to withdraw in microliters")
                    End If
                Case 3 'Command DISPENSE()
                    txbImmedCom.Text = "DISPENSE()"
                    If rdoImmedSingle.Checked Then
                        GetImmedValue(0D, Double.MaxValue, "Enter volume to dispense in microliters")
                    Else
                        ImmedGetAddress(True)
                        GetImmedValue(0D, Double.MaxValue, "Enter volume to dispense in microliters")
                    End If
                Case 4 'Command PORT()

                    txbImmedCom.Text = "PORT()"
                    If rdoImmedSingle.Checked Then
                        GetImmedValue(1, 8, "Enter Port number.")
                    Else
                        ImmedGetAddress(True)
                        GetImmedValue(1, 8, "Enter Port number.")
                    End If

                Case 5 'Command RATE()
                    txbImmedCom.Text = "RATE()"
                    If rdoImmedSingle.Checked Then
                        GetImmedValue(0D, Double.MaxValue, "Enter the rate to withdraw and dispense" _
                                 & " at in units of ml/minute")
                    Else
                        ImmedGetAddress(True)
                        GetImmedValue(0D, Double.MaxValue, "Enter the rate to withdraw and dispense" _
                                     & " at in units of ml/minute")
                    End If

                Case 6 'Command OUTLET()
                    txbImmedCom.Text = "OUTLET()"
                    If rdoImmedSingle.Checked Then
                        GetImmedOutletNumber()
                        InsertImmedComma()
                        GetImmedValueOnOff()
                    Else
                        ImmedGetAddress(True)
                        GetImmedOutletNumber()
                        InsertImmedComma()
                        GetImmedValueOnOff()
                    End If
                Case 7 'COMMAND DELYAY_MS()
                    txbImmedCom.Text = "DELAY_MS()"
                    GetImmedValue(1, 32000, "Enter the number of milliseconds to delay")
                Case 8 'COMMAND DELAY_SEC()
                    txbImmedCom.Text = "DELAY_SEC()"
                    GetImmedValue(1, 32000, "Enter the number of seconds to delay.")
                Case 9 'COMMAND BEEP()
                    txbImmedCom.Text = "BEEP()"
                Case 10 'WARNING()
                    txbImmedCom.Text = "WARNING()"
            End Select

            'Run a last minute check to make sure that we have nothing blank
            If txbImmedCom.Text <> "" Then

                ' A cancelled value prompt cleared txbImmedCom, so the test above skips the send.
                Jkem.Send(txbImmedCom.Text)

                ' The history keeps the same trailing "END" layout as the Programming tab builder.
                If rtbImmedHistory.Text.Length > 3 Then
                    rtbImmedHistory.Text = rtbImmedHistory.Text.Substring _
                        (0, rtbImmedHistory.Text.Length - 3) + txbImmedCom.Text + vbCrLf + "END"
                Else
                    rtbImmedHistory.Text = txbImmedCom.Text + vbCrLf + "END"
                End If

                rtbImmedHistory.Select(rtbImmedHistory.Text.Length - 1, 0)
                rtbImmedHistory.ScrollToCaret()

                'Clear the contents of the data box
                txbImmedCom.Text = ""
            End If

        End If

    End Sub

    ''' <summary>
    ''' The same wait-for-selection steps as GetAddress, applied to the Immediate tab controls.
    ''' Nothing is returned.
    ''' </summary>
    Public Sub ImmedGetAddress(ByVal insertComma As Boolean)
        Dim MyAddress As Integer

        'Disable Base Command Window
        rtbImmedCommands.Enabled = False
        'Prepare Screen Display to Receive Address
        lblImmedText.Text = "Select the pump address"
        lblImmedText.Visible = True
        txbImmedCom.Visible = True
        lblImmedCommand.Visible = True
        lblImmedAdd.Visible = True
        lsbImmedAddress.Visible = True

        'Wait for Address Selection
        Do
            'Read Selection Index
            MyAddress = lsbImmedAddress.SelectedIndex
            Application.DoEvents()
        Loop Until MyAddress <> -1

        'Reset Selection Index
        lsbImmedAddress.SelectedIndex = -1

        'Add comma to end if requested
        If insertComma Then
            'Assign pump ID to command text box for dual system
            txbImmedCom.Text = txbImmedCom.Text.Substring(0, txbImmedCom.Text.IndexOf("(") + 1) & MyAddress.ToString & ",)"
        Else
            txbImmedCom.Text = txbImmedCom.Text.Substring(0, txbImmedCom.Text.IndexOf("(") + 1) & MyAddress.ToString & ")"
        End If

        'Prepare for Return
        lblImmedAdd.Visible = False
        lsbImmedAddress.Visible = False
        lblImmedText.Visible = False
        txbImmedCom.Visible = False
        lblImmedCommand.Visible = False
        'Re-Enable Base Command Window
        rtbImmedCommands.Enabled = True

    End Sub

    ''' <summary>
    ''' The same as GetValueOnOff, for the Immediate tab.
    ''' </summary>
    Public Sub GetImmedValueOnOff()
        Dim MyAddress As Integer = 8

        'Disable Base Command Window
        lblImmedText.Text = "Select the outlet state."
        lblImmedText.Visible = True
        txbImmedCom.Visible = True
        lblImmedCommand.Visible = True
        rtbImmedCommands.Enabled = False
        lsbImmedOnOff.Location = lblImmedText.Location
        lsbImmedOnOff.Left = lsbImmedOnOff.Left - 45
        lblImmedOutletState.Location = lsbImmedOnOff.Location
        lblImmedOutletState.Top = lblImmedOutletState.Top - 20
        lblImmedOutletState.Visible = True
        lsbImmedOnOff.Visible = True

        'Wait for Address Selection
        Do
            'Read Selection Index
            MyAddress = lsbImmedOnOff.SelectedIndex
            Application.DoEvents()
        Loop Until MyAddress <> -1

        'Reset Selection Index
        lsbImmedOnOff.SelectedIndex = -1

        'Print value to text box
        If MyAddress = 0 Then
            txbImmedCom.Text = txbImmedCom.Text.Insert(txbImmedCom.Text.IndexOf(")"), "ON")
        Else
            txbImmedCom.Text = txbImmedCom.Text.Insert(txbImmedCom.Text.IndexOf(")"), "OFF")
        End If

        'Retore to original setup
        lblImmedOutletState.Visible = False
        lsbImmedOnOff.Visible = False
        rtbImmedCommands.Enabled = True
        txbImmedCom.Visible = False
        lblImmedCommand.Visible = False
        lblImmedText.Visible = False

    End Sub

    ''' <summary>
    ''' The same as GetOutletNumber, for the Immediate tab: the value written is the index + 1.
    ''' </summary>
    Public Sub GetImmedOutletNumber()
        Dim MyAddress As Integer = 8

        'Disable Base Command Window
        lblImmedText.Text = "Select the outlet number to operate on."
        lblImmedText.Visible = True
        txbImmedCom.Visible = True
        lblImmedCommand.Visible = True
        rtbImmedCommands.Enabled = False
        lbxImmedOutletNumber.Location = lblImmedText.Location
        lbxImmedOutletNumber.Left = lbxImmedOutletNumber.Left - 45
        lblImmedOutletNumber.Location = lbxImmedOutletNumber.Location
        lblImmedOutletNumber.Top = lblImmedOutletNumber.Top - 20
        lblImmedOutletNumber.Visible = True
        lbxImmedOutletNumber.Visible = True

        'Wait for Outlet Number Selection
        Do
            'Read Selection Index
            MyAddress = lbxImmedOutletNumber.SelectedIndex
            Application.DoEvents()
        Loop Until MyAddress <> -1

        'Reset Selection Index
        lbxImmedOutletNumber.SelectedIndex = -1

        'Print value to text box
        txbImmedCom.Text = txbImmedCom.Text.Insert(txbImmedCom.Text.IndexOf(")"), (MyAddress + 1).ToString)

        'Retore to original setup
        lblImmedOutletNumber.Visible = False
        lbxImmedOutletNumber.Visible = False
        rtbImmedCommands.Enabled = True
        txbImmedCom.Visible = False
        lblImmedCommand.Visible = False
        lblImmedText.Visible = False

    End Sub

    Public Overloads Sub GetImmedValue(ByRef prompt As String)
        Dim Done As Boolean : Dim TextString As String
        Done = False

        rtbImmedCommands.Enabled = False
        lblImmedText.Text = "Enter the LITERAL command string"
        lblImmedText.Visible = True
        txbImmedCom.Visible = True
        lblImmedCommand.Visible = True

        'Enter number to be returned
        While Done = False
            'Display anf input box to get the command string.
            Dim p1 As Point = Me.rtbImmedCommands.PointToScreen(Me.rtbImmedCommands.Location)
            ' The same screen-coordinate offset as in GetValue: 10 pixels to the right of the
            ' command list.
            p1.X = p1.X - Me.rtbImmedCommands.Location.X + Me.rtbImmedCommands.Width + 10
            Dim p2 As Point = Me.txbImmedCom.PointToScreen(Me.txbImmedCom.Location)
            p2.Y = p2.Y - Me.txbImmedCom.Location.Y + Me.txbImmedCom.Height + 20

            TextString = InputBox(prompt, "Enter Literal String", "", p1.X, p2.Y)

            If TextString = "" Then  'Cancel button clicked
                'Reset text display
                txbImmedCom.Text = ""
                Done = True
            ElseIf TextString.Length >= 4 Then  'Insert string if it exists
                txbImmedCom.Text = txbImmedCom.Text.Substring(0, txbImmedCom.Text.Length - 1) & TextString & ")"
                Done = True
            End If
        End While

        lblImmedText.Visible = False
        txbImmedCom.Visible = False
        lblImmedCommand.Visible = False
        rtbImmedCommands.Enabled = True
    End Sub

    '************************************************************************
    'GetValue Sub - Function allows the user to enter an integer value between a 
    '  min adn max value
    '************************************************************************
    Public Overloads Sub GetImmedValue(ByVal min As Integer, ByVal max As Integer, ByRef prompt As String)
        Dim Done As Boolean : Dim TextString As String
        Done = False

        rtbImmedCommands.Enabled = False
        lblImmedText.Text = "Enter the LITERAL command string"
        lblImmedText.Visible = True
        txbImmedCom.Visible = True
        lblImmedCommand.Visible = True

        'Enter number to be returned
        While Done = False
            'Display anf input box to get the command string.
            Dim p1 As Point = Me.rtbImmedCommands.PointToScreen(Me.rtbImmedCommands.Location)
            p1.X = p1.X - Me.rtbImmedCommands.Location.X + Me.rtbImmedCommands.Width + 10
            Dim p2 As Point = Me.txbImmedCom.PointToScreen(Me.txbImmedCom.Location)
            p2.Y = p2.Y - Me.txbImmedCom.Location.Y + Me.txbImmedCom.Height + 20

            TextString = InputBox(prompt, "Enter Command Data", "", p1.X, p2.Y)
            '  If the Cancel button is clicked, reset text box contents
            If TextString = "" Then
                txbImmedCom.Text = ""
                Done = True
                'Add contents of string to the data text box
            ElseIf GeneralCode.IsInteger(TextString, min, max) Then
                txbImmedCom.Text = txbImmedCom.Text.Substring(0, txbImmedCom.Text.Length - 1) & TextString & ")"
                Done = True
            End If
        End While

        lblImmedText.Visible = False
        txbImmedCom.Visible = False
        lblImmedCommand.Visible = False
        rtbImmedCommands.Enabled = True

    End Sub

    '************************************************************************
    'GetValue Sub - Function allows the user to enter a double value between a 
    '  min adn max value and returns it to the calling function.
    '************************************************************************
    Public Overloads Sub GetImmedValue(ByVal min As Double, ByVal max As Double, ByRef prompt As String)
        Dim Done As Boolean : Dim TextString As String
        Done = False

        rtbImmedCommands.Enabled = False
        lblImmedText.Text = "Enter the LITERAL command string"
        lblImmedText.Visible = True
        txbImmedCom.Visible = True
        lblImmedCommand.Visible = True

        'Enter number to be returned
        While Done = False
            'Display anf input box to get the command string.
            Dim p1 As Point = Me.rtbImmedCommands.PointToScreen(Me.rtbImmedCommands.Location)
            p1.X = p1.X - Me.rtbImmedCommands.Location.X + Me.rtbImmedCommands.Width + 10
            Dim p2 As Point = Me.txbImmedCom.PointToScreen(Me.txbImmedCom.Location)
            p2.Y = p2.Y - Me.txbImmedCom.Location.Y + Me.txbImmedCom.Height + 20

            TextString = InputBox(prompt, "Enter Command Data", "", p1.X, p2.Y)
            '  If the Cancel button is clicked, reset text box contents
            If TextString = "" Then
                txbImmedCom.Text = ""
                Done = True
                'Add contents of string to the data text box
            ElseIf GeneralCode.Isdouble(TextString, min, max) Then
                txbImmedCom.Text = txbImmedCom.Text.Substring(0, txbImmedCom.Text.Length - 1) & TextString & ")"
                Done = True
            End If
        End While

        lblImmedText.Visible = False
        txbImmedCom.Visible = False
        lblImmedCommand.Visible = False
        rtbImmedCommands.Enabled = True
    End Sub

    ''' <summary>
    ''' Rebuilds only the Immediate list: addresses 0 (both), 1 and 2.
    ''' </summary>
    Private Sub rdoImmedDual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoImmedDual.CheckedChanged
        If rdoImmedDual.Checked Then
            lsbImmedAddress.BeginUpdate()
            lsbImmedAddress.Items.Clear()
            lsbImmedAddress.Items.Add("0, Both pumps.")
            lsbImmedAddress.Items.Add("1")
            lsbImmedAddress.Items.Add("2")
            lsbImmedAddress.Height = lsbImmedAddress.ItemHeight * 3 + 10
            lsbImmedAddress.EndUpdate()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds only the Immediate list: addresses 0 (all) through 15.
    ''' </summary>
    Private Sub rdoImmedMulti_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoImmedMulti.CheckedChanged

        If rdoImmedMulti.Checked Then
            lsbImmedAddress.BeginUpdate()
            lsbImmedAddress.Items.Clear()
            lsbImmedAddress.Items.Add("0, All pumps.")
            lsbImmedAddress.Items.Add("1")
            lsbImmedAddress.Items.Add("2")
            lsbImmedAddress.Items.Add("3")
            lsbImmedAddress.Items.Add("4")
            lsbImmedAddress.Items.Add("5")
            lsbImmedAddress.Items.Add("6")
            lsbImmedAddress.Items.Add("7")
            lsbImmedAddress.Items.Add("8")
            lsbImmedAddress.Items.Add("9")
            lsbImmedAddress.Items.Add("10")
            lsbImmedAddress.Items.Add("11")
            lsbImmedAddress.Items.Add("12")
            lsbImmedAddress.Items.Add("13")
            lsbImmedAddress.Items.Add("14")
            lsbImmedAddress.Items.Add("15")
            lsbImmedAddress.Height = lsbImmedAddress.ItemHeight * 16 + 10
            lsbImmedAddress.EndUpdate()
        End If
    End Sub

    Public Sub InsertImmedComma()
        txbImmedCom.Text = txbImmedCom.Text.Insert(txbImmedCom.Text.IndexOf(")"), ",")
    End Sub

    ''' <summary>
    ''' The line order here must match Cases 0..10 in rtbImmedCommands_MouseUp.
    ''' </summary>
    Private Sub InitImmediateTab()
        'Initialize Base Command Window
        rtbImmedCommands.Text = "HOME()" _
            & vbCrLf & "FILL()" _
            & vbCrLf & "WITHDRAW()" _
            & vbCrLf & "DISPENSE()" _
            & vbCrLf & "PORT()" _
            & vbCrLf & "RATE()" _
            & vbCrLf & "OUTLET()" _
            & vbCrLf & "DELAY_MS()" _
            & vbCrLf & "DELAY_SEC()" _
            & vbCrLf & "BEEP()" _
            & vbCrLf & "WARNING()"

    End Sub

    Private Sub btnImmedOpenComms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImmedOpenComms.Click
        'Indicate to the user that the communications were opened
        btnImmedOpenComms.Enabled = False
        btnImmedOpenComms.Text = "Opening..."
        btnImmedOpenComms.BackColor = Color.Yellow
        ' Repaints before ConnectToInfinity ties up the UI thread, so the yellow "Opening..."
        ' state is seen.
        Me.Invalidate()
        Application.DoEvents()

        'Open communications and turn on jkem operation
        If Jkem.ConnectToInfinity Then
            ' The command controls stay hidden until the link is open.
            rtbImmedCommands.Visible = True
            rtbImmedHistory.Visible = True
            gbxImmedPumps.Visible = True
            lblImmedList.Visible = True
            lblImmedHistory.Visible = True
            btnImmedOpenComms.Visible = False
        Else
            ' On failure the button is restored so the user can try again.
            btnImmedOpenComms.Text = "Open Communications with Infinity Controller"
            btnImmedOpenComms.Enabled = True
            btnImmedOpenComms.BackColor = Color.Red
        End If


    End Sub

    Private Sub mnuRestartComm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestartComm.Click

        ' Only sets the flag on Jkem. The menu item is enabled only while a program runs.
        Jkem.RestartFlag = True
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim dlg As frmAbout

        'Create instance of dialogue object
        dlg = New frmAbout

        'Show Dialog Window
        dlg.ShowDialog()
        'Release Dialog Object
        dlg.Dispose()
    End Sub
End Class
