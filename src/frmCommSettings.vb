''' <summary>
''' Shows and edits the serial settings held on frmMain.Jkem. On load it turns the stored baud rate
''' and port name into list selections. Each later selection change writes the matching value
''' straight back to Jkem, so edits take effect at once and there is no cancel. Because Load sets
''' SelectedIndex, the change handlers also run during load and rewrite the values just read. The
''' index-to-value mappings in Load and the two handlers must stay in step.
''' </summary>
Public Class frmCommSettings

    Private Sub frmCommSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblSettings.Text = "Data Bits: 8" & ControlChars.CrLf & _
        "Parity: None" & ControlChars.CrLf & _
        "Stop Bits: 1"

        lblBaud.Text = "Default baud rate = 9600.  If the baud rate is changed here, the baud rate must also be changed in the Infinity Controller."

        ' A rate other than these four selects no row here, so the stored rate is not rewritten by
        ' the handler.
        If frmMain.Jkem.BaudRate = 1200 Then
            Me.lbxBaudRate.SelectedIndex = 0
        ElseIf frmMain.Jkem.BaudRate = 2400 Then
            Me.lbxBaudRate.SelectedIndex = 1
        ElseIf frmMain.Jkem.BaudRate = 4800 Then
            Me.lbxBaudRate.SelectedIndex = 2
        ElseIf frmMain.Jkem.BaudRate = 9600 Then
            Me.lbxBaudRate.SelectedIndex = 3
        End If


        ' A port name outside COM1 to COM8 selects no row and keeps the stored name.
        If frmMain.Jkem.CommPort = "COM1" Then
            Me.lsbCommPort.SelectedIndex = 0
        ElseIf frmMain.Jkem.CommPort = "COM2" Then
            Me.lsbCommPort.SelectedIndex = 1
        ElseIf frmMain.Jkem.CommPort = "COM3" Then
            Me.lsbCommPort.SelectedIndex = 2
        ElseIf frmMain.Jkem.CommPort = "COM4" Then
            Me.lsbCommPort.SelectedIndex = 3
        ElseIf frmMain.Jkem.CommPort = "COM5" Then
            Me.lsbCommPort.SelectedIndex = 4
        ElseIf frmMain.Jkem.CommPort = "COM6" Then
            Me.lsbCommPort.SelectedIndex = 5
        ElseIf frmMain.Jkem.CommPort = "COM7" Then
            Me.lsbCommPort.SelectedIndex = 6
        ElseIf frmMain.Jkem.CommPort = "COM8" Then
            Me.lsbCommPort.SelectedIndex = 7
        End If
    End Sub

    ''' <summary>
    ''' Index 3 and any other index fall through to 9600; for example, index 2 gives 4800.
    ''' </summary>
    Private Sub lbxBaudRate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxBaudRate.SelectedIndexChanged
        If lbxBaudRate.SelectedIndex = 0 Then
            frmMain.Jkem.BaudRate = 1200
        ElseIf lbxBaudRate.SelectedIndex = 1 Then
            frmMain.Jkem.BaudRate = 2400
        ElseIf lbxBaudRate.SelectedIndex = 2 Then
            frmMain.Jkem.BaudRate = 4800
        Else
            frmMain.Jkem.BaudRate = 9600
        End If

    End Sub

    ''' <summary>
    ''' Index 0 and any index outside 1 to 7 reach the Else branch and give COM1.
    ''' </summary>
    Private Sub lsbCommPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsbCommPort.SelectedIndexChanged
        If lsbCommPort.SelectedIndex = 1 Then
            frmMain.Jkem.CommPort = _
            ("COM2")
        ElseIf lsbCommPort.SelectedIndex = 2 Then
            frmMain.Jkem.CommPort = _
            ("COM3")
        ElseIf lsbCommPort.SelectedIndex = 3 Then
            frmMain.Jkem.CommPort = _
            ("COM4")
        ElseIf lsbCommPort.SelectedIndex = 4 Then
            frmMain.Jkem.CommPort = _
            ("COM5")
        ElseIf lsbCommPort.SelectedIndex = 5 Then
            frmMain.Jkem.CommPort = _
            ("COM6")
        ElseIf lsbCommPort.SelectedIndex = 6 Then
            frmMain.Jkem.CommPort = _
            ("COM7")
        ElseIf lsbCommPort.SelectedIndex = 7 Then
            frmMain.Jkem.CommPort = _
            ("COM8")
        Else
            frmMain.Jkem.CommPort = _
            ("COM1")
        End If

    End Sub

    ''' <summary>
    ''' Closing only dismisses the form, because each selection was already written to Jkem when it
    ''' was made.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
