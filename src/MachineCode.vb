Public Class MessageClass
    Public Property State As Boolean
    Public Property Message As String
End Class

Public Class Workstation

#Region " Definitions "

    '### Robot Communications Variables ####################################

    Public MyPort As New IO.Ports.SerialPort

    Public CommPort As String
    Public BaudRate As Integer

    Public TestMode As Boolean = False
    Public RestartFlag As Boolean = False
    Public RobotDelayMS As Integer = 200

    '##########################################################################################################

    Public Structure ApplicationStructure
        Public AppNumber As Integer
        Public AppName As String
        Public AbortClickFlag As Boolean
        Public AbortConfirmedFlag As Boolean
        Public InvalidateApplication As Boolean
    End Structure

    Public AppData As ApplicationStructure

#End Region

#Region " General Code "

    Public Function ConnectToInfinity() As Boolean

        Dim ConnectionFlag As Boolean = False

        If TestMode Then
            Return True
        End If

        ' A port that did not open has shown its own message; there is no handshake to try.
        If Not OpenPort() Then Return False

        MyPort.ReadTimeout = 3000

        ' Try the handshake up to four times. Stale input (e.g. the replies to an upload) is dropped
        ' first. A ReadLine timeout, or a failed write, is swallowed, so the loop simply tries again.
        For i As Integer = 1 To 4
            Try
                MyPort.DiscardInBuffer()
                MyPort.Write("READY()" & vbCr)
                If MyPort.ReadLine.Contains("READY()OK") Then
                    ConnectionFlag = True : Exit For
                End If
            Catch ex As Exception
            End Try
            System.Windows.Forms.Application.DoEvents()
        Next
        MyPort.ReadTimeout = IO.Ports.SerialPort.InfiniteTimeout

        If Not ConnectionFlag Then _
            MessageBox.Show("Communications not established with Infinity Controller.", "Communications Failure", _
            MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        Return ConnectionFlag

    End Function


    Public Function Send(ByVal command As String) As String
        Dim output As String
        Dim ErrorFlag As Boolean

        ' While an abort click is pending, wait here and keep the UI pumping. Continue only if the
        ' click is withdrawn, and throw once it is confirmed.
        Do While AppData.AbortClickFlag
            System.Windows.Forms.Application.DoEvents()
            If AppData.AbortConfirmedFlag Then Throw New Exception("Application aborted by user.")
        Loop


        ' Test mode never touches the port and always answers "5000.0" after the simulated delay.
        If TestMode Then
            output = "5000.0"
            DelayMS(RobotDelayMS)
        Else
            Try
                MyPort.Write(command & vbCr)
            Catch ex As Exception
                Throw New Exception("Unable to write to the communications port.")
            Finally
            End Try

            output = ""
            ' Mono's ReadExisting waits while nothing has arrived, so it is called only when
            ' BytesToRead shows data, and this loop runs until a carriage return arrives.
            ' DoEvents lets the UI set RestartFlag to break out, and RestartFlag is cleared before
            ' reconnecting.
            Do
                If MyPort.BytesToRead > 0 Then output += MyPort.ReadExisting
                System.Windows.Forms.Application.DoEvents()
                If RestartFlag Then
                    RestartFlag = False
                    ResetCommunictions()
                    Return ""
                End If
            Loop Until output.EndsWith(vbCr)
            output = output.Replace(vbCr, "")

            ' Either choice returns an empty string. "No" closes the port and "Yes" reconnects.
            If output.Contains("ERROR") Then
                ErrorFlag = MessageBox.Show("An error was detected in the reply from the Infinity Controller" & vbCrLf & "Do you want to continue?", "Error in Communications", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No
                If ErrorFlag Then
                    Call ClosePort()
                Else
                    Call ResetCommunictions()
                End If
                Return ""
            ElseIf Right(output, 2) = "OK" Then
                output = Left$(output, Len(output) - 2)
                ' The controller echoes the command before its payload, so both are cut away. For
                ' example, "POS()" with the reply "POS()5000.0OK" gives "POS()5000.0" and then
                ' "5000.0".
                output = Microsoft.VisualBasic.Right$(output, Len(output) - Len(command))
            Else
                ErrorFlag = MessageBox.Show("An error was detected in the reply from the Infinity Controller" & vbCrLf & "Do you want to continue?", "Error in Communications", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No
                If ErrorFlag Then
                    Call ClosePort()
                Else
                    Call ResetCommunictions()
                End If
                Return ""
            End If
        End If

        Return output

    End Function

    Public Function OpenPort() As Boolean
        'Open the communication port to which the Cartesian Robot is connected.
        Try
            If Not MyPort.IsOpen Then
                MyPort = My.Computer.Ports.OpenSerialPort(CommPort, BaudRate, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One)
                ' ReadLine in the handshake depends on replies ending in a carriage return.
                MyPort.NewLine = vbCr
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("Error opening port " & CommPort & ".", "Comm Port Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    Public Sub ClosePort()
        Try
            MyPort.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Drop pending output and reconnect; ConnectToInfinity drops stale input, so an old reply is
    ''' not taken as the handshake answer.
    ''' This allows up to four connect attempts, and each failed one shows its own message.
    ''' </summary>
    Public Sub ResetCommunictions()
        MyPort.DiscardOutBuffer()


        If Not ConnectToInfinity() Then
            ClosePort()
        Else
            Exit Sub
        End If

        For i As Integer = 1 To 3
            If ConnectToInfinity() Then _
                Exit Sub
        Next

        MessageBox.Show("ChemCommander can not regain communication to the Infinity controller." & vbCrLf & "The application must be closed and restarted.", "Communications Link Lost", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Call ClosePort()
    End Sub

#End Region

End Class
