Imports System.IO.Ports
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the page of the menu item in front, hides the other pages and marks the item.
    ''' </summary>
    Public Sub SelectMenu(ByVal sName As String)
        ' The three arrays are parallel: index i ties a name to its panel and its menu item, so a
        ' page that is added or moved must change all three at the same position. A name not in
        ' the list hides every page and unchecks every item, while sMenuPosition still takes that
        ' name.
        Dim sNames() As String = {"Connection", "Setting", "Setup", "Sensors", "Test", "System"}
        Dim pages() As Panel = {panConnection, panSettings, panSetup, panSensors, panTest, panSystem}
        Dim items() As ToolStripMenuItem = {menuConnection, menuSetting, menuSetup, menuSensors, menuTest, menuSystem}
        ' menuTest_Click and menuSystem_Click compare this value to skip reading a page that is
        ' already in front.
        sMenuPosition = sName
        For i As Integer = 0 To sNames.Length - 1
            pages(i).Visible = (sNames(i) = sName)
            items(i).Checked = (sNames(i) = sName)
            If sNames(i) = sName Then pages(i).BringToFront()
        Next
    End Sub

    ''' <summary>
    ''' Text colour of the value fields: gray while they are read, black when done.
    ''' </summary>
    Public Sub SetFieldColor(ByVal fieldColor As Color)
        For Each field As Control In New Control() {txtConInfo, cmbPrintSpeed, cmbPrintDensity, cmbTransportSpeed, _
                numPrintPosition, radEjectDirFrontside, radEjectDirBackside, radPrintKeyNo, radPrintKeyYes, _
                radTransparentNo, radTransparentYes, chkTKoff, chkSkip, chkStpCtr, numTofPosition, numEndPosition, _
                numUrefStepperFP, numUrefStepperHP, numUrefAufwickler, numUrefTSensor1, txtRSensor1, numUrefTSensor2, _
                txtRSensor2, txtTypeBoard, txtTypeDevice, txtCtrPrint, txtAdrRDK1, numTagKennung, cmbFehlertoleranz}
            field.ForeColor = fieldColor
        Next
    End Sub

    ''' <summary>
    ''' Puts the defaults into their fields.
    ''' </summary>
    Public Sub SetFieldDefault()
        ' Setting these fields can raise their change handlers, such as
        ' numTagKennung_ValueChanged, which send to the device unless noEvent is True;
        ' menuSystem_Click sets noEvent before calling here.
        cmbPrintSpeed.Text = PRINT_SPEED
        cmbPrintDensity.Text = PRINT_DENSITY
        cmbTransportSpeed.Text = TRANSPORT_SPEED
        numPrintPosition.Value = PRINT_POSITION
        radEjectDirFrontside.Checked = (EJECT_DIRECTION = "Frontside")
        ' The second button of each pair is the negation of the first, so any EJECT_DIRECTION
        ' other than "Frontside" selects Backside, and any PRINT_KEY other than "no" selects Yes.
        radEjectDirBackside.Checked = Not radEjectDirFrontside.Checked
        radPrintKeyNo.Checked = (PRINT_KEY = "no")
        radPrintKeyYes.Checked = Not radPrintKeyNo.Checked
        radTransparentNo.Checked = True
        panEjectDirection.Enabled = True
        chkTKoff.Checked = False
        chkSkip.Checked = False
        chkStpCtr.Checked = False
        numTofPosition.Value = TOF_POSITION
        numEndPosition.Value = END_POSITION
        ' A NumericUpDown throws ArgumentOutOfRangeException when a default lies outside its
        ' Minimum to Maximum range, so these constants must fit the controls' limits.
        numUrefStepperFP.Value = T_STEPPER_FP
        numUrefStepperHP.Value = T_STEPPER_HP
        numUrefAufwickler.Value = T_AUFWICKLER
        numUrefTSensor1.Value = T_SENSOR1
        numUrefTSensor2.Value = T_SENSOR2
        cmbFehlertoleranz.Text = RFID_FEHLERTOLERANZ
        numTagKennung.Value = RFID_TAG_KENNUNG
    End Sub

    ''' <summary>
    ''' Stores the working values in the EEPROM; the device answers "+".
    ''' </summary>
    Public Function Speichern() As Boolean
        ' Only the exact reply "+" counts as stored; any other reply shows the red message and
        ' returns False, so callers such as cmdSpeichernSensors_Click keep their save button
        ' enabled for another try.
        If SendCommand(vbEsc & "S" & vbCr) = "+" Then Return True
        labMessage.ForeColor = Color.Red
        labMessage.Text = "+++ response is missing +++"
        Return False
    End Function

    ''' <summary>
    ''' Service rights unlock Setup, Sensors and Test; admin rights also unlock System. Both
    ''' flags are checked on their own, so either or both may apply.
    ''' </summary>
    Public Sub UnlockPasswordMenus()
        ' Both blocks only enable items, and nothing here disables them. Each page is enabled both
        ' as a menu bar item and as a ToolStripMenuItem entry; the Test and System entries forward
        ' their clicks to the menu bar items.
        If boPasswordService = True Then
            menuSetup.Enabled = True
            menuSensors.Enabled = True
            menuTest.Enabled = True
            SetupToolStripMenuItem.Enabled = True
            SensorsToolStripMenuItem.Enabled = True
            TestToolStripMenuItem.Enabled = True
        End If
        If boPasswordAdmin = True Then
            menuSetup.Enabled = True
            menuSensors.Enabled = True
            menuTest.Enabled = True
            menuSystem.Enabled = True
            SetupToolStripMenuItem.Enabled = True
            SensorsToolStripMenuItem.Enabled = True
            TestToolStripMenuItem.Enabled = True
            SystemToolStripMenuItem.Enabled = True
        End If
    End Sub

    Private Sub ToolStripMenuPasswordService_Click(sender As Object, e As EventArgs) Handles ToolStripMenuPasswordService.Click
        ' This dialog is modal. On a right password its OK handler sets boPasswordService and may
        ' call UnlockPasswordMenus; a wrong password keeps the dialog open.
        Form2_PW.ShowDialog()
    End Sub

    Private Sub ToolStripMenuPasswordAdmin_Click(sender As Object, e As EventArgs) Handles ToolStripMenuPasswordAdmin.Click
        ' Form3_PW inherits Form2_PW and overrides only Unlock, so the same OK flow runs with the
        ' admin password and sets boPasswordAdmin.
        Form3_PW.ShowDialog()
    End Sub


    '----------------------------------------------- Sensors

    ''' <summary>
    ''' Reads threshold and reading of sensor 1 or 2 again into their fields.
    ''' </summary>
    Private Sub ReadSensor(ByVal iSensor As Integer)
        ' Any iSensor other than 1 is handled as sensor 2.
        Dim numThreshold As NumericUpDown = If(iSensor = 1, numUrefTSensor1, numUrefTSensor2)
        Dim sReply As String = SendCommand(vbEsc & "yS" & iSensor & vbCr, numThreshold)
        If sReply = "?" Then Exit Sub
        ' noEvent stops the assignment to numUrefTSensor2.Value from running
        ' numUrefTSensor2_ValueChanged, which would send the value back and call ReadSensor again.
        noEvent = True
        If iSensor = 1 Then
            sUrefSensor1 = sReply
            ' The reply holds the threshold in characters 0 to 3 and the reading in characters 5
            ' to 8, e.g. "2500;0123" gives threshold "2500" and reading "0123". A reply other than
            ' "?" that is shorter than nine characters makes Substring throw.
            sUrefTSensor1 = sReply.Substring(0, 4)
            sUrefRSensor1 = sReply.Substring(5, 4)
            numUrefTSensor1.Value = sUrefTSensor1
            txtRSensor1.Text = sUrefRSensor1
        Else
            sUrefSensor2 = sReply
            sUrefTSensor2 = sReply.Substring(0, 4)
            sUrefRSensor2 = sReply.Substring(5, 4)
            numUrefTSensor2.Value = sUrefTSensor2
            txtRSensor2.Text = sUrefRSensor2
        End If
        noEvent = False
    End Sub

    Private Sub numUrefTSensor2_ValueChanged(sender As Object, e As EventArgs) Handles numUrefTSensor2.ValueChanged
        If noEvent = False Then
            ' Sends the new threshold, e.g. 2400 as ESC "yS2;2400" CR, then reads the threshold
            ' and the reading back, so the fields show what the device now holds.
            SendCommand(vbEsc & "yS2" & ";" & numUrefTSensor2.Value & vbCr, numUrefTSensor2)
            ReadSensor(2)
            ' Marks the sensor settings as not yet stored.
            cmdSpeichernSensors.Enabled = True
            cmdSpeichernSensors.Focus()
        End If
    End Sub

    Private Sub cmdSpeichernSensors_Click(sender As Object, e As EventArgs) Handles cmdSpeichernSensors.Click
        If Speichern() Then cmdSpeichernSensors.Enabled = False
    End Sub

    Private Sub cmdGoCardInput_Click(sender As Object, e As EventArgs) Handles cmdGoCardInput.Click
        ' After the command the sensor is read again so that the new reading shows;
        ' cmdGoCardSynchr_Click does the same for sensor 2.
        SendCommand(vbEsc & "yG1" & vbCr, cmdGoCardInput)
        ReadSensor(1)
    End Sub

    Private Sub cmdGoCardSynchr_Click(sender As Object, e As EventArgs) Handles cmdGoCardSynchr.Click
        SendCommand(vbEsc & "yG2" & vbCr, cmdGoCardSynchr)
        ReadSensor(2)
    End Sub

    '----------------------------------------------- Test

    Private Sub TestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TestToolStripMenuItem.Click
        menuTest.PerformClick()
    End Sub

    Private Sub menuTest_Click(sender As Object, e As EventArgs) Handles menuTest.Click
        ' A click on the page already in front does nothing unless boTasteRefresh is True. The
        ' flag is reset below, so only the first click after it was set reads the page again.
        If sMenuPosition = "Test" And boTasteRefresh = False Then
            'no new call of the content after display update!!!
            Exit Sub
        End If

        SelectMenu("Test")
        labMessage.Text = ""
        Display()
        boTasteRefresh = False

        ' The fields turn gray, DoEvents repaints them, the UI thread is blocked for half a
        ' second, and then they turn black again: a visible cue that the page is being read.
        SetFieldColor(Color.Gray)
        Application.DoEvents()
        Threading.Thread.Sleep(500)
        SetFieldColor(Color.Black)

        ' the five sensor states, one radio button each
        sSensorStatus = SendCommand(vbEsc & "y96" & vbCr, RadioButton11)
        ' A "?" reply becomes five zeros so the loop below can index five characters; any other
        ' reply shorter than five characters throws at sSensorStatus(i).
        If sSensorStatus = "?" Then sSensorStatus = "00000"
        Dim states() As RadioButton = {RadioButton11, RadioButton12, RadioButton13, RadioButton14, RadioButton15}
        For i As Integer = 0 To 4
            ' Character i decides button i, e.g. "10100" sets Checked to True on RadioButton11 and
            ' RadioButton13 and to False on the other three.
            states(i).Checked = (sSensorStatus(i) = "1")
        Next
    End Sub

    ''' <summary>
    ''' The motor of a test button (y14 feeder ... y17 foil transport) runs while the mouse button
    ''' is down: ";1" on MouseDown, ";0" on MouseUp. No reply is read.
    ''' </summary>
    Private Sub cmdTest_MouseDown(sender As Object, e As MouseEventArgs) Handles cmdTestFeeder.MouseDown, _
            cmdTestTransportgeschwindigkeit.MouseDown, cmdTestDruckgeschwindigkeit.MouseDown, cmdTestFolientransport.MouseDown
        ' The command is written straight to the port instead of through SendCommand, so no reply
        ' is waited for. Clearing the input buffer drops bytes that have already arrived, so they
        ' are not taken as the answer to a later command.
        SerialPort1.DiscardInBuffer()
        SerialPort1.Write(vbEsc & TestMotor(sender) & ";1" & vbCr)
        SerialPort1.DiscardInBuffer()
    End Sub

    Private Sub cmdTest_MouseUp(sender As Object, e As MouseEventArgs) Handles cmdTestFeeder.MouseUp, _
            cmdTestTransportgeschwindigkeit.MouseUp, cmdTestDruckgeschwindigkeit.MouseUp, cmdTestFolientransport.MouseUp
        SerialPort1.DiscardInBuffer()
        SerialPort1.Write(vbEsc & TestMotor(sender) & ";0" & vbCr)
        SerialPort1.DiscardInBuffer()
    End Sub

    Private Function TestMotor(ByVal button As Object) As String
        ' The button's position in the array is added to 4: cmdTestFeeder at 0 gives "y14" and
        ' cmdTestFolientransport at 3 gives "y17". A sender not in the array gives IndexOf -1 and
        ' so "y13".
        Return "y1" & (4 + Array.IndexOf(New Object() {cmdTestFeeder, cmdTestTransportgeschwindigkeit, _
            cmdTestDruckgeschwindigkeit, cmdTestFolientransport}, button))
    End Function

    Private Sub cmdDruckwalzeOpen_Click(sender As Object, e As EventArgs) Handles cmdDruckwalzeOpen.Click
        SendCommand(vbEsc & "y18;1" & vbCr, cmdDruckwalzeOpen)
    End Sub

    Private Sub cmdDruckwalzeClose_Click(sender As Object, e As EventArgs) Handles cmdDruckwalzeClose.Click
        SendCommand(vbEsc & "y18;0" & vbCr, cmdDruckwalzeClose)
    End Sub

    Private Sub cmdDruckwalze_Click(sender As Object, e As EventArgs) Handles cmdDruckwalze.Click
        ' "1" = open, so the roller is closed; else it is opened
        If SendCommand(vbEsc & "y18" & vbCr, cmdDruckwalze) = "1" Then
            ' Reusing the open and close handlers keeps the command text in one place; any reply
            ' other than "1", including "?", leads to opening.
            cmdDruckwalzeClose.PerformClick()
        Else
            cmdDruckwalzeOpen.PerformClick()
        End If
    End Sub

    '----------------------------------------------- System

    Private Sub SystemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SystemToolStripMenuItem.Click
        menuSystem.PerformClick()
    End Sub

    Private Sub menuSystem_Click(sender As Object, e As EventArgs) Handles menuSystem.Click
        ' The skip rule is the same as in menuTest_Click; ClearAndRead sets boTasteRefresh to
        ' force a fresh read of this page.
        If sMenuPosition = "System" And boTasteRefresh = False Then
            'no new call of the content after display update!!!
            Exit Sub
        End If

        SelectMenu("System")
        labMessage.Text = ""
        Display()
        boTasteRefresh = False
        ' noEvent stays True until the end of this method. The defaults and the values read below
        ' therefore do not run the change handlers of chkTagLesen, cmbFehlertoleranz and
        ' numTagKennung, which would write them back to the device.
        noEvent = True

        SetFieldColor(Color.Gray)
        SetFieldDefault()

        Application.DoEvents()
        Threading.Thread.Sleep(500)

        SetFieldColor(Color.Black)

        ' read the system values
        txtTypeBoard.Text = SendCommand(vbEsc & "y8a" & vbCr, txtTypeBoard)
        sStatusTypenschild = SendCommand(vbEsc & "y8b" & vbCr, txtTypeDevice)
        txtTypeDevice.Text = sStatusTypenschild
        txtCtrPrint.Text = SendCommand(vbEsc & "y74" & vbCr, txtCtrPrint)
        sStatusSetup = SendCommand(vbEsc & "y8s" & vbCr, chkSetup)
        ' Only "+" checks the box; cmdClearSetup_Click and cmdClearMacro_Click send the clearing
        ' commands and then read this page again.
        chkSetup.Checked = (sStatusSetup = "+")
        sStatusMakro = SendCommand(vbEsc & "y8m" & vbCr, chkMakro)
        chkMakro.Checked = (sStatusMakro = "+")
        sTagLesen = SendCommand(vbEsc & "y5t" & vbCr, chkTagLesen)
        chkTagLesen.Checked = (sTagLesen = "1")
        txtAdrRDK1.Text = SendCommand(vbEsc & "y5a" & vbCr, txtAdrRDK1)

        ' a missing reply leaves the default
        Dim sValue As String = SendCommand(vbEsc & "y52" & vbCr, numTagKennung)
        ' The reply string is converted implicitly to Decimal; a non-numeric reply, or one outside
        ' the control's range, throws.
        If sValue <> "?" Then numTagKennung.Value = sValue
        sValue = SendCommand(vbEsc & "y51" & vbCr, cmbFehlertoleranz)
        If sValue <> "?" Then cmbFehlertoleranz.Text = sValue

        noEvent = False
    End Sub

    Private Sub chkTagLesen_CheckedChanged(sender As Object, e As EventArgs) Handles chkTagLesen.CheckedChanged
        If noEvent = False Then
            If chkTagLesen.Checked = True Then
                ' Runs only for a change made while noEvent is False, which excludes the reading
                ' in menuSystem_Click; the box's new state is sent as 1 or 0.
                SendCommand(vbEsc & "y5t;" & "1" & vbCr, chkTagLesen)
            Else
                SendCommand(vbEsc & "y5t;" & "0" & vbCr, chkTagLesen)
            End If
        End If
    End Sub

    Private Sub cmbFehlertoleranz_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbFehlertoleranz.SelectedIndexChanged
        If noEvent = False Then
            SendCommand(vbEsc & "y51;" & cmbFehlertoleranz.Text & vbCr, cmbFehlertoleranz)
        End If
    End Sub

    Private Sub numTagKennung_ValueChanged(sender As Object, e As EventArgs) Handles numTagKennung.ValueChanged
        If noEvent = False Then
            SendCommand(vbEsc & "y52;" & numTagKennung.Value & vbCr, numTagKennung)
        End If
    End Sub

    ''' <summary>
    ''' RFID defaults; the fields' handlers send them.
    ''' </summary>
    Private Sub cmdInit_Click(sender As Object, e As EventArgs) Handles cmdInit.Click
        ' Change events fire only when a value really changes, so a field already at its default
        ' sends nothing. noEvent must be False for the handlers to send.
        cmbFehlertoleranz.Text = RFID_FEHLERTOLERANZ
        numTagKennung.Value = RFID_TAG_KENNUNG
    End Sub

    Private Sub cmdClearSetup_Click(sender As Object, e As EventArgs) Handles cmdClearSetup.Click
        ClearAndRead(vbEsc & "y8s;0" & vbCr)
    End Sub

    Private Sub cmdClearMacro_Click(sender As Object, e As EventArgs) Handles cmdClearMacro.Click
        ClearAndRead(vbEsc & "y8m;0" & vbCr)
    End Sub

    Private Sub cmdClearEEPROM_Click(sender As Object, e As EventArgs) Handles cmdClearEEPROM.Click
        ClearAndRead(vbEsc & "!e" & vbCr)
    End Sub

    ''' <summary>
    ''' Sends a clear command, then reads the System page again.
    ''' </summary>
    Private Sub ClearAndRead(ByVal sCommand As String)
        ' The reply is not checked. boTasteRefresh lets menuSystem_Click pass its skip test while
        ' the System page is in front, so the page is read again and shows the state after
        ' clearing.
        SendCommand(sCommand)
        boTasteRefresh = True
        menuSystem.PerformClick()
    End Sub

    '----------------------------------------------- Extras and Help

    Private Sub FirmwareUpdateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FirmwareUpdateToolStripMenuItem.Click, _
            FirmwareToolStripMenuItem.Click
        ' Both update entries open the same window modeless, so the main form stays usable
        ' meanwhile.
        Form5_FW.Show()
    End Sub

    Private Sub ShieldControlUpdateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShieldControlUpdateToolStripMenuItem.Click
        Form6_SC.Show()
    End Sub

    Private Sub ParameterUploadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParameterUploadToolStripMenuItem.Click
        ParameterUpload()
    End Sub

    Private Sub ManualShielPrinterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManualShielPrinterToolStripMenuItem.Click
        Try
            ' Process.Start hands the PDF path to the system. Anything it throws, such as for a
            ' missing file or no program for PDF files, is shown as a message instead of ending
            ' the program.
            Process.Start(IO.Path.Combine(Application.StartupPath, "Manual", "ShieldPrinter.pdf"))
        Catch ex As Exception
            MsgBox("The manual can't be opened here: " & ex.Message, vbExclamation, "Message")
        End Try
    End Sub

    Private Sub AboutShieldControlToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutShieldControlToolStripMenuItem.Click
        MsgBox(My.Application.Info.Title & " " & My.Application.Info.Version.ToString(), vbInformation, "About ShieldControl")
    End Sub

End Class
