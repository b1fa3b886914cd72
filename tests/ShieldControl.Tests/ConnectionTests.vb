Imports Xunit

''' <summary>
''' Every test runs its steps on the form's own UI thread through Run and reads the device side
''' through State, which polls the state file for up to two seconds. One form and one device serve
''' all tests, so a test that changes device values ends by restoring them or leaving a known
''' connection.
''' </summary>
Public Class ConnectionTests

    <Fact>
    Public Sub ConnectShowsVersionUnlocksPerPasswordAndFillsDisplay()
        ' Service rights without admin rights should unlock the Setting, Setup and Test menus
        ' while the System menu stays disabled.
        Connect(service:=True, admin:=False)
        Run(Sub()
                Assert.Equal(State("!v"), Main.txtConInfo.Text)
                Assert.True(Main.menuSetting.Enabled And Main.menuSetup.Enabled And Main.menuTest.Enabled)
                ' the System page stays locked without the admin password
                Assert.False(Main.menuSystem.Enabled)
                ' Clicking the System entry directly must not get past the lock, so its panel
                ' stays hidden.
                Main.SystemToolStripMenuItem.PerformClick()
                Assert.False(Main.panSystem.Visible)
                ' A literal text, so it matches only while the device holds its initial speed and
                ' density, which other tests restore with "!e".
                Assert.Equal("SPEED 50 DENSITY 5", Main.labDisplayLine1.Text)
                Assert.Equal(State("status"), Main.labDisplayStatus.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub ConnectToSilentPortSaysDeviceNotFound()
        ' Nothing answers on SilentPort, so the connect attempt fails, the port is closed again
        ' and the menus stay locked.
        Connect(port:=SilentPort)
        Run(Sub()
                Assert.Equal(SilentPort & ": device not found", Main.labMessage.Text)
                Assert.False(Main.SerialPort1.IsOpen)
                Assert.False(Main.menuSetting.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub ConnectToOtherDeviceSaysInvalidDevice()
        ' ECHO_PORT names a port whose answer the program does not accept as the device, so it
        ' reports an invalid device rather than a missing one.
        Dim echoPort As String = Environment.GetEnvironmentVariable("ECHO_PORT")
        Connect(port:=echoPort)
        Run(Sub()
                Assert.Equal(echoPort & ": invalid device", Main.labMessage.Text)
                Assert.False(Main.SerialPort1.IsOpen)
            End Sub)
    End Sub

    <Fact>
    Public Sub DisconnectWithUnsavedSetupAsksFirst()
        Connect()
        Open(Main.menuSetup)
        ' Changing the TOF position without storing it leaves unsaved setup data, which Disconnect
        ' has to warn about.
        Run(Sub() Main.numTofPosition.Value = 241)
        ' The dialog timer adds to Answered on the UI thread, so it is cleared under the lock, and
        ' clearing it here means the check below sees only this disconnect's dialogs.
        SyncLock Answered
            Answered.Clear()
        End SyncLock
        Run(Sub()
                Main.SelectMenu("Connection")
                Main.cmdDisconnect.PerformClick()
            End Sub)
        ' The timer answered the warning with OK or Yes, so the disconnect went ahead and the
        ' store button was disabled.
        Assert.Contains(Answered, Function(text) text.Contains("Data were not stored in EEPROM!"))
        Run(Sub()
                Assert.False(Main.SerialPort1.IsOpen)
                Assert.False(Main.cmdSpeichernSetup.Enabled)
            End Sub)
        Connect()
        Send("!!")
    End Sub

    <Fact>
    Public Sub F1ViewShowsTypeCounterTagIdAndTagInfo()
        Connect()
        Run(Sub()
                ' The F1 button toggles between the F1 panel and the standard panel, so the second
                ' click restores the standard view for later tests.
                Main.cmdDisplayF1.PerformClick()
                Assert.True(Main.panDisplayF1.Visible)
                Assert.Equal(State("y8b"), Main.labDisplayTypeDevice.Text)
                Assert.Equal(State("y74"), Main.labDisplayCtrPrint.Text)
                Assert.Equal(State("tag"), Main.labDisplayTagKennungIst.Text)
                ' The target tag id from y52 is shown in parentheses next to the actual one, and
                ' y51 supplies the tolerance in the tag info line.
                Assert.Equal("(" & State("y52") & ")", Main.labDisplayTagKennungSoll.Text)
                Assert.Equal("RDK1 on tolerance " & State("y51"), Main.labDisplayTagInfo.Text)
                Main.cmdDisplayF1.PerformClick()
                Assert.True(Main.panDisplayStandard.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub ResetDropsUnstoredChangeAndDisconnects()
        Connect()
        Open(Main.menuSensors)
        ' The new threshold reaches the device's working value yS1 at once, while "stored yS1"
        ' keeps the EEPROM value.
        Run(Sub() Main.numUrefTSensor1.Value = 2400)
        Assert.Equal("2400", State("yS1", "2400"))
        Run(Sub() Main.cmdReset.PerformClick())
        ' After Reset the working value equals the stored one again, so the unstored 2400 is gone,
        ' and the program has closed the port.
        Assert.Equal(State("stored yS1"), State("yS1"))
        Assert.Equal("Reset", State("status"))
        Run(Sub() Assert.False(Main.SerialPort1.IsOpen))
    End Sub

End Class
