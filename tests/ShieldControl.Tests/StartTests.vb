Imports ShieldControl
Imports Xunit

''' <summary>
''' Start, shutdown and password behaviour, driven through the program's settings and its protected
''' start and shutdown methods.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartListsPortsAndRestoresSavedPortAndBaudRate()
        ' The first use of Main starts the form after saving DevicePort and 38400 to the settings,
        ' so Loaded shows those values restored before any Connect changed them.
        Assert.True(Run(Function() Main.Visible))
        Assert.Contains(DevicePort, Loaded(2).Split(" "c))
        Assert.Equal(DevicePort, Loaded(0))
        Assert.Equal("38400", Loaded(1))
    End Sub

    <Fact>
    Public Sub ChoosingPortAndBaudRateIsSaved()
        ' Choosing a port or a baud rate only changes the form; the settings file is written when
        ' the program shuts down.
        Run(Sub()
                If Main.SerialPort1.IsOpen Then Main.cmdDisconnect.PerformClick()
                Main.cmbBaud.SelectedItem = "57600"
                Main.cmbCOM.SelectedItem = SilentPort
            End Sub)
        ' saved at the program's shutdown, read at the next start
        Run(AddressOf ShutDown)
        ' Reload reads the settings from disk again, so the asserts see what was saved and not
        ' values still held in memory.
        ShieldControl.My.Settings.Reload()
        Assert.Equal("57600", ShieldControl.My.Settings.dynBaudrate)
        Assert.Equal(SilentPort, ShieldControl.My.Settings.dynComPort)
    End Sub

    <Fact>
    Public Sub BaudRateNeverChosenIsSavedWithItsDefault()
        Run(Sub()
                ' settings as a first start finds them: no settings file (test.sh gives a folder of its own)
                For Each file In IO.Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "user.config", IO.SearchOption.AllDirectories)
                    ' Deleting every user.config that holds this program's settings recreates a
                    ' first start, so the baud rate falls back to its default of 19200.
                    If IO.File.ReadAllText(file).Contains("ShieldControl.My.MySettings") Then IO.File.Delete(file)
                Next
                ShieldControl.My.Settings.Reload()
                Assert.Equal("19200", ShieldControl.My.Settings.dynBaudrate) ' read as the start does
                ' Shutdown saves the default baud rate even though it was never chosen, so it is
                ' still 19200 after the Reload below.
                ShutDown()
            End Sub)
        ShieldControl.My.Settings.Reload()
        Assert.Equal("19200", ShieldControl.My.Settings.dynBaudrate)
    End Sub

    <Fact>
    Public Sub FirstPortCanBeChosenWhenNoneWasSaved()
        Run(Sub()
                Main.SelectMenu("Connection")
                If Main.SerialPort1.IsOpen Then Main.cmdDisconnect.PerformClick()
                ' the start again, from settings where no port was ever chosen
                ShieldControl.My.Settings.dynComPort = ""
                Main.cmbCOM.Items.Clear()
                Main.GetType().GetMethod("OnLoad", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, {EventArgs.Empty})
                ' The first port has to be selectable and shown, even though no saved port matches
                ' it.
                Main.cmbCOM.SelectedIndex = 0
                Assert.Equal(Main.cmbCOM.Items(0), Main.cmbCOM.Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' OnShutdown is protected, so it is called by reflection on the program's application object,
    ''' running the shutdown code that saves the settings.
    ''' </summary>
    Private Sub ShutDown()
        Dim application As Object = ShieldControl.My.MyProject.Application
        application.GetType().GetMethod("OnShutdown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(application, Nothing)
    End Sub

    <Fact>
    Public Sub PasswordsSetTheirFlagOnlyWhenRight()
        Run(Sub()
                Main.boPasswordService = False
                Main.boPasswordAdmin = False
                ' Form3_PW is used here as a Form2_PW: a wrong password shows the error message,
                ' and an empty one keeps the dialog open, so neither sets a flag.
                For Each dialog As Form2_PW In {Forms.Form2_PW, Forms.Form3_PW}
                    dialog.Show()
                    dialog.txtPassword.Text = "wrong"
                    dialog.cmdOK.PerformClick()
                    Assert.Equal("+++ wrong password +++", dialog.labMessage.Text)
                    dialog.txtPassword.Text = ""
                    dialog.cmdOK.PerformClick()
                    Assert.True(dialog.Visible)
                Next
                Assert.False(Main.boPasswordService Or Main.boPasswordAdmin)
                ' The service password on Form2_PW sets only the service flag, and the admin
                ' password on Form3_PW sets the admin flag.
                Forms.Form2_PW.txtPassword.Text = "service"
                Forms.Form2_PW.cmdOK.PerformClick()
                Assert.True(Main.boPasswordService)
                Assert.False(Main.boPasswordAdmin)
                Forms.Form3_PW.txtPassword.Text = "admin"
                Forms.Form3_PW.cmdOK.PerformClick()
                Assert.True(Main.boPasswordAdmin)
            End Sub)
    End Sub

End Class
