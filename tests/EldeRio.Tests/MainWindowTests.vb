Public Class MainWindowTests

    Private ReadOnly PreferencesFile As String = IO.Path.Combine(Application.StartupPath, "Preferences.txt")

    <Theory>
    <InlineData(Nothing, "COM1", 9600)>
    <InlineData("COM4" & vbCrLf & "1200" & vbCrLf, "COM4", 1200)>
    <InlineData("COM4" & vbCrLf & "fast" & vbCrLf, "COM1", 9600)>
    Public Sub StartShowsTheTabsAndReadsThePreferences(ByVal preferences As String, ByVal port As String, ByVal baud As Integer)
        If preferences Is Nothing Then
            IO.File.Delete(PreferencesFile)
        Else
            IO.File.WriteAllText(PreferencesFile, preferences)
        End If

        Dim Main As frmMain = OpenMainForm()
        Try
            Assert.Equal({"Run Time", "Programming", "Immediate"},
                         Main.TabControl1.TabPages.Cast(Of TabPage)().Select(Function(Page) Page.Text))
            Assert.Equal(15, Main.rtbBaseCommands.Lines.Length)
            Assert.Equal(11, Main.rtbImmedCommands.Lines.Length)
            Assert.Equal(port, Main.Jkem.CommPort)
            Assert.Equal(baud, Main.Jkem.BaudRate)
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CommunicationSettingsReachJkemAndComeBackFromThePreferences()
        Dim Main As frmMain = OpenMainForm()
        Try
            WhenShown("Communication Settings",
                Sub(Dialog)
                    Dim Settings As frmCommSettings = CType(Dialog, frmCommSettings)
                    Settings.lbxBaudRate.SelectedIndex = 1
                    Settings.lsbCommPort.SelectedIndex = 2
                    ClickButton(Settings, "Save")
                End Sub)
            Main.mnuCommunications.PerformClick()
            Assert.Equal("COM3", Main.Jkem.CommPort)
            Assert.Equal(2400, Main.Jkem.BaudRate)

            Main.SavePreferences()
            Main.Jkem.CommPort = "COM8"
            Main.Jkem.BaudRate = 1200
            Main.LoadPreferences()
            Assert.Equal("COM3", Main.Jkem.CommPort)
            Assert.Equal(2400, Main.Jkem.BaudRate)
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AboutOpensAndOkClosesIt()
        Dim Main As frmMain = OpenMainForm()
        Dim Version As String = Nothing
        Try
            WhenShown("About",
                Sub(About)
                    Version = CType(About, frmAbout).lblVersion.Text
                    ClickButton(About, "OK")
                End Sub)
            Main.mnuAbout.PerformClick()
            Assert.Equal("Version " & GetType(frmMain).Assembly.GetName().Version.ToString(), Version)
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(Shown) TypeOf Shown Is frmAbout)
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ExitClosesThePortAndWritesThePreferences()
        IO.File.Delete(PreferencesFile)
        Dim Main As frmMain = OpenMainForm()
        Main.Jkem.CommPort = ControllerPort
        Main.Jkem.BaudRate = 4800
        Assert.True(Main.Jkem.ConnectToInfinity())

        Main.mnuExit.PerformClick()

        Assert.False(Main.Jkem.MyPort.IsOpen)
        Assert.Equal(ControllerPort & vbCrLf & "4800" & vbCrLf, IO.File.ReadAllText(PreferencesFile))
    End Sub

End Class
