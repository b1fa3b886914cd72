Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Each test opens one page with full rights, checks that the page shows the device's values and
''' that its changes reach the device, and then restores the initial values.
''' </summary>
Public Class PageTests

    <Fact>
    Public Sub SettingsPageReadsChangesStoresAndSendsDefaults()
        Connect()
        ' Open uses Refresh if the page is already in front, so the values are read again even
        ' when an earlier test left this page open.
        Open(Main.menuSetting)
        Run(Sub()
                Assert.Equal(State("j"), Main.cmbPrintSpeed.Text)
                Assert.Equal(State("h"), Main.cmbTransportSpeed.Text)
                ' The eject direction is kept under the key "k100;", where "1" means backside.
                Assert.Equal(State("k100;") = "1", Main.radEjectDirBackside.Checked)
                Main.cmbPrintSpeed.SelectedItem = "75"
                Main.radEjectDirBackside.Checked = True
            End Sub)
        ' On this page a change is stored without any store click: "stored j" reaches 75 from the
        ' selection alone.
        Assert.Equal("75", State("stored j", "75"))
        Assert.Equal("1", State("stored k100;", "1"))
        ' The defaults button writes print speed 50 and eject direction "0" to the EEPROM.
        Run(Sub() Main.cmdDefSettings.PerformClick())
        Assert.Equal("50", State("stored j", "50"))
        Assert.Equal("0", State("stored k100;", "0"))
    End Sub

    <Fact>
    Public Sub SetupPageReadsChangesAndStores()
        Connect()
        Open(Main.menuSetup)
        Run(Sub()
                Assert.Equal(CDec(State("y93")), Main.numUrefStepperFP.Value)
                Assert.Equal(CDec(State("y94")), Main.numUrefStepperHP.Value)
                Main.numTofPosition.Value = 250
            End Sub)
        ' A setup change reaches the working value y91 at once, while the EEPROM keeps 240 until
        ' the store button is clicked.
        Assert.Equal("250", State("y91", "250"))
        Assert.Equal("240", State("stored y91"))
        Run(Sub()
                ' The change enabled the store button, and storing disables it again.
                Assert.True(Main.cmdSpeichernSetup.Enabled)
                Main.cmdSpeichernSetup.PerformClick()
                Assert.False(Main.cmdSpeichernSetup.Enabled)
            End Sub)
        Assert.Equal("250", State("stored y91", "250"))
        ' "!e" brings TOF position 240 back for later tests.
        Send("!e")
        ' the device stops answering
        Run(Sub()
                ' This change enables the store button again, and the port is then reopened on
                ' SilentPort, so the store command gets no answer, the missing-response message
                ' appears and the button stays enabled.
                Main.numTofPosition.Value = 245
                Main.SerialPort1.Close()
                Main.SerialPort1.PortName = SilentPort
                Main.SerialPort1.Open()
                Main.cmdSpeichernSetup.PerformClick()
                Assert.Equal("+++ response is missing +++", Main.labMessage.Text)
                Assert.True(Main.cmdSpeichernSetup.Enabled)
                ' Disabling the button by hand drops the unsaved state, so a later disconnect asks
                ' no question.
                Main.cmdSpeichernSetup.Enabled = False
            End Sub)
    End Sub

    <Fact>
    Public Sub SensorsPageChangesThresholdGoesCardAndStores()
        Connect()
        Open(Main.menuSensors)
        Run(Sub() Main.numUrefTSensor2.Value = 2300)
        Assert.Equal("2300", State("yS2", "2300"))
        Run(Sub()
                ' R2 is read when the page opens, but R1 is updated only by Go card input, so its
                ' text has to change and then match the device's R1.
                Assert.Equal(CInt(State("R2")), CInt(Main.txtRSensor2.Text))
                Dim before As String = Main.txtRSensor1.Text
                Main.cmdGoCardInput.PerformClick()
                Assert.NotEqual(before, Main.txtRSensor1.Text)
                Assert.Equal(CInt(State("R1")), CInt(Main.txtRSensor1.Text))
                Main.cmdSpeichernSensors.PerformClick()
                Assert.False(Main.cmdSpeichernSensors.Enabled)
            End Sub)
        Assert.Equal("2300", State("stored yS2", "2300"))
        Send("!e")
    End Sub

    <Fact>
    Public Sub TestPageShowsStatesRunsHeldMotorAndTogglesRoller()
        Connect()
        Open(Main.menuTest)
        Run(Sub()
                Dim states As String = State("y96")
                ' y96 holds one character per state, "1" meaning on; the first two characters
                ' drive RadioButton11 and RadioButton12.
                Assert.Equal(states(0) = "1"c, Main.RadioButton11.Checked)
                Assert.Equal(states(1) = "1"c, Main.RadioButton12.Checked)
                ' The feeder runs only while its button is held: mouse-down sets y14 to 1 and
                ' mouse-up sets it back to 0, which PerformClick cannot do.
                Press(Main.cmdTestFeeder, "OnMouseDown")
            End Sub)
        Assert.Equal("1", State("y14", "1"))
        Run(Sub() Press(Main.cmdTestFeeder, "OnMouseUp"))
        Assert.Equal("0", State("y14", "0"))
        ' Each click of the pressure roller button toggles y18, 0 to 1 and back.
        Run(Sub() Main.cmdDruckwalze.PerformClick())
        Assert.Equal("1", State("y18", "1"))
        Run(Sub() Main.cmdDruckwalze.PerformClick())
        Assert.Equal("0", State("y18", "0"))
    End Sub

    ''' <summary>
    ''' OnMouseDown and OnMouseUp are protected members of Control, so they are found by reflection
    ''' and invoked on the button with a single left click at (5, 5).
    ''' </summary>
    Private Sub Press(button As Button, mouseEvent As String)
        GetType(Control).GetMethod(mouseEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(button, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
    End Sub

    <Fact>
    Public Sub SystemPageReadsChangesAndClearsSetup()
        Connect()
        Open(Main.menuSystem)
        Run(Sub()
                Assert.Equal(State("y8a"), Main.txtTypeBoard.Text)
                Assert.Equal(State("y74"), Main.txtCtrPrint.Text)
                Assert.True(Main.chkSetup.Checked And Main.chkTagLesen.Checked)
                Assert.Equal(State("y5a"), Main.txtAdrRDK1.Text)
                ' Each change is sent at once: tag reading off sets y5t to 0, and the tag id and
                ' tolerance go to y52 and y51.
                Main.chkTagLesen.Checked = False
                Main.numTagKennung.Value = 7900
                Main.cmbFehlertoleranz.SelectedItem = "3"
            End Sub)
        Assert.Equal("0", State("y5t", "0"))
        Assert.Equal("7900", State("y52", "7900"))
        Assert.Equal("3", State("y51", "3"))
        Run(Sub()
                ' Init followed by Clear Setup sets the tag id back to 7800, unchecks the setup
                ' box and sets y8s to "-".
                Main.cmdInit.PerformClick()
                Main.cmdClearSetup.PerformClick()
                Assert.False(Main.chkSetup.Checked)
            End Sub)
        Assert.Equal("7800", State("y52", "7800"))
        Assert.Equal("-", State("y8s"))
        Send("!e")
    End Sub

End Class
