Imports System.IO
Imports Xunit

''' <summary>
''' Update, firmware and protocol-upload windows, checked against the files in the server folder and
''' against the device.
''' </summary>
Public Class UpdateTests

    ''' <summary>
    ''' The server's ShieldControl folder under FTP_ROOT: the firmware file is read from it and the
    ''' uploaded protocol is checked in it.
    ''' </summary>
    Private ReadOnly ServerFolder As String = Path.Combine(Environment.GetEnvironmentVariable("FTP_ROOT"), "winControl", "ShieldControl")

    <Fact>
    Public Sub FirmwareWindowProgramsTheDeviceAndConnectSaysUpToDate()
        Connect()
        Run(Sub()
                ' On connect the program compares versions with the server, and both the
                ' application and the firmware are older than the server's.
                Assert.Equal("new ShieldControl application available!", Main.labVersionsCheckSC.Text)
                Assert.Equal("new version available", Main.labVersionsCheckFW.Text)

                ' the login is the program's setting: with a password that the server refuses, no access
                Dim password As String = ShieldControl.My.Settings.FtpPassword
                ' The password is restored in Finally so that the later steps and tests log in
                ' with the right one.
                ShieldControl.My.Settings("FtpPassword") = "refused"
                Answered.Clear()
                Try
                    Main.FirmwareUpdateToolStripMenuItem.PerformClick()
                    ' Without access the version box stays empty, and the error dialog's text is
                    ' collected in Answered.
                    Assert.Equal("", Forms.Form5_FW.txtVersion.Text)
                    Assert.Contains(Answered, Function(text) text.Contains("+++ No access to server +++"))
                    Forms.Form5_FW.cmdExit.PerformClick()
                Finally
                    ShieldControl.My.Settings("FtpPassword") = password
                End Try

                Main.FirmwareUpdateToolStripMenuItem.PerformClick()
                Dim window As Form5_FW = Forms.Form5_FW
                Assert.Contains("V1.10", window.txtVersion.Text)
                Assert.Equal("a new firmware is available", window.labInfo.Text)
                Assert.Equal("SHIELD_FW_V1_10.hex", window.labFilename.Text)

                ' a record with a wrong checksum
                Dim lines() As String = File.ReadAllLines(Path.Combine(ServerFolder, "SHIELD", "SHIELD_FW_V1_10.hex"))
                lines(2) = lines(2).Substring(0, lines(2).Length - 1) & "0"
                Dim badFile As String = Path.GetTempFileName()
                File.WriteAllLines(badFile, lines)
                window.Programmer(badFile)
                Assert.Equal("Checksum Error at Line 2", window.txtStatus.Text)

                ' download, then program through the bootloader
                window.cmdJumpToBL.PerformClick()
                Assert.Equal("Programming successfully completed ", window.txtStatus.Text)
                window.cmdExit.PerformClick()
            End Sub)
        Try
            ' The device now reports V1.10, so a new connect finds the firmware up to date.
            Assert.Equal("Shield FW V1.10 ", State("!v"))
            Connect()
            Assert.Equal("up to date!", Run(Function() Main.labVersionsCheckFW.Text))
        Finally
            Send("!e")
            ' "!e" brings the device back to its initial values, and the downloaded firmware is
            ' removed from the Downloads folder, whose path is built from the Favorites path.
            File.Delete(Environment.GetFolderPath(Environment.SpecialFolder.Favorites).Replace("Favorites", "Downloads") & "/SHIELD_FW_V1_10.hex")
        End Try
    End Sub

    <Fact>
    Public Sub ShieldControlUpdateWindowShowsHistoryAndNewVersion()
        Run(Sub()
                Main.ShieldControlUpdateToolStripMenuItem.PerformClick()
                Dim window As Form6_SC = Forms.Form6_SC
                Assert.Contains("V1.10", window.txtVersion.Text)
                Assert.Equal("a new ShieldControl version is available", window.labInfo.Text)
                ' The window names the newer exe and enables its download.
                Assert.Equal("ShieldControl_V1.10.exe", window.labFilename.Text)
                Assert.True(window.cmdDownload.Enabled)
                window.cmdExit.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub ParameterUploadWritesProtocolAndUploadsIt()
        Connect()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "protocol")).FullName
        ' dynPfad is the folder where the program writes the protocol file, here SHIELD-0815.txt,
        ' whose values are those of the device's initial state.
        ShieldControl.My.Settings.dynPfad = folder
        Answered.Clear()
        Run(Sub() Main.ParameterUploadToolStripMenuItem.PerformClick())
        Dim protocol As String = File.ReadAllText(Path.Combine(folder, "SHIELD-0815.txt"))
        For Each line In {"SHIELD device protocol", "Print speed: .............. 50", "Eject direction: .......... frontside",
                          "TOF position: ............. 240", "Sensor card input: ........ 2500;0123", "Setup: .................... okay",
                          "RDK1 module: .............. on", "Tag identification: ....... 7800"}
            Assert.Contains(line, protocol)
        Next
        ' The uploaded copy on the server has to match the local file exactly.
        Assert.Equal(protocol, File.ReadAllText(Path.Combine(ServerFolder, "SHIELD", "TestProtocol", "SHIELD-0815.txt")))
        Assert.Contains(Answered, Function(text) text.Contains("Test protocol successfully created"))

        ' the server refuses the upload
        Directory.Move(Path.Combine(ServerFolder, "SHIELD", "TestProtocol"), Path.Combine(ServerFolder, "SHIELD", "Moved"))
        Try
            Run(Sub() Main.ParameterUploadToolStripMenuItem.PerformClick())
            Assert.Contains(Answered, Function(text) text.Contains("+++ No access to server +++"))
        Finally
            Directory.Move(Path.Combine(ServerFolder, "SHIELD", "Moved"), Path.Combine(ServerFolder, "SHIELD", "TestProtocol"))
        End Try
    End Sub

End Class
