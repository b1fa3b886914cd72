' Manages the serial link to the device and the three parameter pages (Setting, Setup, Sensors) of
' the main form. Connecting opens the port, runs a handshake and a version query, and enables the
' menus only if the reply identifies the device. Each page loads its values from the device
' through SendCommand when it is opened, and its control handlers send changes back. The shared
' flag noEvent is raised while a page fills its controls, so the change handlers do not echo
' loaded values back to the device. sMenuPosition and boTasteRefresh decide whether a page
' reloads. A still-enabled cmdSpeichernSetup marks Setup values that disconnect must warn about.
Imports System.IO.Ports
Imports System.Threading

Partial Public Class Form1
    Inherits Form

#Region "COMPORT --> Verbindung"

    ''' <summary>
    ''' Opens the port chosen in cmbCOM and cmbBaud, checks the device in two serial exchanges, and
    ''' only then enables the menus, reads the firmware string and runs the online version checks.
    ''' </summary>
    Private Sub cmdConnect_Click(sender As Object, e As EventArgs) Handles cmdConnect.Click
        labMessage.Text = ""
        ' Cleared first so that a failed or aborted attempt never leaves an earlier positive
        ' identification in place.
        _SHIELD_VERSION = False

        Try
            SerialPort1.PortName = cmbCOM.Text
            ' The combo text is converted implicitly to an integer, so a non-numeric entry throws
            ' here and lands in the Catch below like a failed Open.
            SerialPort1.BaudRate = cmbBaud.Text
            SerialPort1.Open()
            ' Drops bytes that arrived before the handshake, so the ReadTo calls below cannot
            ' match stale data.
            SerialPort1.DiscardInBuffer()
            ' ReadTo now waits at most 1000 ms and then throws TimeoutException, which the second
            ' Try turns into the "device not found" message.
            SerialPort1.ReadTimeout = 1000
            cmbCOM.Enabled = False
            cmbBaud.Enabled = False
            cmdConnect.Enabled = False
            cmdDisconnect.Enabled = True
            ' Moves focus away from the disabled connection controls.
            MenuStrip1.Focus()


            SetFieldColor(Color.Black)


        Catch ex As Exception
            MsgBox("Error encountered while accessing the com port", MsgBoxStyle.Exclamation, "Message")
            Application.DoEvents()
            cmdDisconnect.PerformClick()
            Exit Sub
        End Try

        'connection test
        SerialPort1.Write(vbEsc & "#&" & vbCr)
        Try
            ' The handshake command must be answered with a "&" within the timeout. Any bytes
            ' before it are consumed and discarded.
            SerialPort1.ReadTo("&")
            SerialPort1.Write(vbEsc & "!v" & vbCr)
            ' The version reply is read up to the carriage return and kept in sMessage for the
            ' identification test below.
            sMessage = SerialPort1.ReadTo(vbCr)
            ' The device is accepted only if the reply holds "Shield" or "SHIELD". Other casings
            ' such as "shield" leave _SHIELD_VERSION False, and the device is rejected as invalid.
            If sMessage.Contains("Shield") Then
                _SHIELD_VERSION = True
            End If
            If sMessage.Contains("SHIELD") Then
                _SHIELD_VERSION = True
            End If

        Catch ex As Exception
            labMessage.ForeColor = Color.Red
            labMessage.Text = SerialPort1.PortName & ": device not found"
            Application.DoEvents()
            cmdDisconnect.PerformClick()
            Exit Sub
        End Try
        ' A device answered the handshake but is not the expected kind, so the message stays
        ' visible for two seconds before the disconnect handler resets the form.
        If _SHIELD_VERSION = False Then
            labMessage.ForeColor = Color.Red
            labMessage.Text = SerialPort1.PortName & ": invalid device"
            Application.DoEvents()
            ' Blocks the UI thread for two seconds before closing the port.
            Thread.Sleep(2000)
            cmdDisconnect.PerformClick()
        Else
            ' enable menu items
            menuConnection.Enabled = True
            menuSetting.Enabled = True
            FirmwareUpdateToolStripMenuItem.Enabled = True
            ConnectionToolStripMenuItem.Enabled = True
            SettingsToolStripMenuItem.Enabled = True
            ParameterUploadToolStripMenuItem.Enabled = True

            ' Runs after the base menus are enabled so the password-protected menus join them.
            UnlockPasswordMenus()

            '######### read firmware version   
            txtConInfo.Text = SendCommand(vbEsc & "!v" & vbCr, txtConInfo)
            ' The code treats "?" as a missing reply. In that case boConnected stays False and the
            ' display buttons stay disabled, but the menus enabled above remain usable.
            If txtConInfo.Text = "?" Then
                txtConInfo.Text = ""
                labMessage.ForeColor = Color.Red
                labMessage.Text = "+++ response is missing +++"
            Else
                cmdRefresh.Enabled = True
                cmdReset.Enabled = True
                cmdDisplayRefresh.Enabled = True
                cmdDisplayFF.Enabled = True
                cmdDisplayDC.Enabled = True
                cmdDisplayF1.Enabled = True
                cmdDisplayClear.Enabled = True

                ' Set only when the firmware string was read. It is cleared again by the
                ' disconnect handler.
                boConnected = True
                Display()

            End If

            '######## firmware/history page
            labVersionsCheckFW.ForeColor = Color.Black
            labVersionsCheckFW.Text = ""

            'Check ShieldControlSoftware
            labVersionsCheckSC.ForeColor = Color.Black
            labVersionsCheckSC.Text = ""
            Try
                ' Any exception from the ping or the download falls into the empty Catch, so an
                ' offline machine leaves labVersionsCheckSC blank instead of showing an error.
                My.Computer.Network.Ping("www.updates.example")
                Dim URL As String = "ftp://updates.example/winControl/ShieldControl/VersionNew.txt"
                Dim ftpDirClient As System.Net.WebClient = New System.Net.WebClient
                ' Login name and password come from the application settings.
                ftpDirClient.Credentials = New System.Net.NetworkCredential(My.Settings.FtpUser, My.Settings.FtpPassword)
                Dim sFilename As String
                Dim sBuffer As String
                Dim s As New IO.StreamReader(ftpDirClient.OpenRead(URL))
                sBuffer = s.ReadToEnd
                s.Close()
                ' Only the first 19 characters of the remote file are compared. A shorter file
                ' yields the whole text, which then differs from sActFilename unless they match
                ' exactly.
                sFilename = Mid(sBuffer, 1, 19)
                ' Any difference counts as "new", including an older name on the server. No
                ' ordering of versions is attempted.
                If sFilename <> My.Forms.Form6_SC.sActFilename Then
                    labVersionsCheckSC.ForeColor = Color.Red
                    labVersionsCheckSC.Text = "new ShieldControl application available!"
                End If
            Catch ex As Exception
            End Try

            'Check ShieldControl Firmware
            If _SHIELD_VERSION = True Then
                Try
                    My.Computer.Network.Ping("www.updates.example")
                    Dim URL As String = "ftp://updates.example/winControl/ShieldControl/SHIELD/VersionNew.txt"
                    Dim ftpDirClient As System.Net.WebClient = New System.Net.WebClient
                    ftpDirClient.Credentials = New System.Net.NetworkCredential(My.Settings.FtpUser, My.Settings.FtpPassword)
                    Dim sFirmware As String
                    Dim sBuffer As String
                    Dim s As New IO.StreamReader(ftpDirClient.OpenRead(URL))
                    sBuffer = s.ReadToEnd
                    s.Close()
                    ' Compares the first 16 characters of the remote file with the firmware string
                    ' in txtConInfo. If the version reply was missing, txtConInfo is empty, so the
                    ' texts differ and "new version available" is shown.
                    sFirmware = Mid(sBuffer, 1, 16)
                    If sFirmware <> txtConInfo.Text Then
                        labVersionsCheckFW.ForeColor = Color.Red
                        labVersionsCheckFW.Text = "new version available"
                    Else
                        labVersionsCheckFW.Text = "up to date!"
                    End If
                Catch ex As Exception
                End Try
            End If

        End If

    End Sub
    ''' <summary>
    ''' Resets the form to its unconnected state. It is also reached through PerformClick from the
    ''' failure paths of the connect handler.
    ''' </summary>
    Private Sub cmdDisconnect_Click(sender As Object, e As EventArgs) Handles cmdDisconnect.Click
        ' check if data are stored in EEPROM
        If cmdSpeichernSetup.Enabled = True Then
            ' cmdSpeichernSetup is enabled only while Setup values have been sent but not stored.
            ' OK continues with the disconnect, and Cancel leaves the connection open.
            Dim result As MsgBoxResult = MsgBox("Data were not stored in EEPROM!", MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation, "Info")
            Select Case result
                Case = MsgBoxResult.Cancel
                Case Else
                    GoTo Line1
            End Select
            Exit Sub
        End If
Line1:
        ' Connection flags are cleared before the port closes so that no other code sees a
        ' half-closed link as connected.
        txtConInfo.Text = ""
        boConnected = False
        _SHIELD_VERSION = False
        ' The port may never have opened when arriving from a failed connect, so the closing
        ' command is only written to an open port.
        If SerialPort1.IsOpen Then

            SerialPort1.Write(vbEsc & "#*" & vbCr) ' Disable Manual Mode
            SerialPort1.Close()
        End If

        'disable menu items
        menuSetting.Enabled = False
        menuSetup.Enabled = False
        menuSensors.Enabled = False
        menuTest.Enabled = False
        menuSystem.Enabled = False
        FirmwareUpdateToolStripMenuItem.Enabled = False
        ParameterUploadToolStripMenuItem.Enabled = False

        cmbCOM.Enabled = True
        cmbBaud.Enabled = True
        cmdConnect.Enabled = True
        cmdDisconnect.Enabled = False
        ' Disabling it discards the pending-save marker. The next disconnect will not warn again.
        cmdSpeichernSetup.Enabled = False
        cmdRefresh.Enabled = False
        cmdReset.Enabled = False
        cmdDisplayRefresh.Enabled = False
        cmdDisplayFF.Enabled = False
        cmdDisplayDC.Enabled = False
        cmdDisplayF1.Enabled = False
        cmdDisplayClear.Enabled = False

    End Sub
    Private Sub cmbCOM_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCOM.SelectedIndexChanged
        ' noEvent is True while code fills the controls, so only user selections are persisted as
        ' the default port.
        If noEvent = True Then Exit Sub
        My.Settings.dynComPort = cmbCOM.Text
    End Sub
    Private Sub cmbBaud_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBaud.SelectedIndexChanged
        If noEvent = True Then Exit Sub
        ' Stores the chosen baud rate as text in the application settings.
        My.Settings.dynBaudrate = cmbBaud.Text
    End Sub
#End Region

#Region "COMPORT --> Setting"

    Private Sub SettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SettingsToolStripMenuItem.Click
        ' The menu-strip entry only forwards to the page button, so both share one load path.
        menuSetting.PerformClick()
    End Sub


    ''' <summary>
    ''' Loads the Setting page from the device and fills its controls without sending anything back.
    ''' </summary>
    Private Sub menuSetting_Click(sender As Object, e As EventArgs) Handles menuSetting.Click
        ' Clicking the page that is already shown does nothing unless boTasteRefresh requests a
        ' reload. The flag is reset further down, so each reload needs a new request.
        If sMenuPosition = "Setting" And boTasteRefresh = False Then
            'no new call of the content after display update!!!
            Exit Sub
        End If

        SelectMenu("Setting")
        labMessage.Text = ""
        Display()
        boTasteRefresh = False
        ' From here until the end of the method, control changes must not trigger the write-back
        ' handlers.
        noEvent = True

        SetFieldColor(Color.Gray)
        SetFieldDefault()

        ' DoEvents lets the grey state paint, and the 500 ms pause makes the reload visible before
        ' the values turn black again.
        Application.DoEvents()
        Thread.Sleep(500)

        SetFieldColor(Color.Black)


        ' read the parameter from the flash
        sPrintSpeed = SendCommand(vbEsc & "j" & vbCr, cmbPrintSpeed)
        sPrintDensity = SendCommand(vbEsc & "w" & vbCr, cmbPrintDensity)
        sTransportSpeed = SendCommand(vbEsc & "h" & vbCr, cmbTransportSpeed)
        sPrintPosition = SendCommand(vbEsc & "p" & vbCr, numPrintPosition)
        sEjectDirection = SendCommand(vbEsc & "k100;" & vbCr, radEjectDirFrontside)
        sPrintKey = SendCommand(vbEsc & "k001;" & vbCr, radPrintKeyNo)
        sTransparent = SendCommand(vbEsc & "k200;" & vbCr, radTransparentNo)
        sTKoff = SendCommand(vbEsc & "k008;" & vbCr, chkTKoff)
        sSkip = SendCommand(vbEsc & "k080;" & vbCr, chkSkip)
        sStpCtr = SendCommand(vbEsc & "k800;" & vbCr, chkStpCtr)

        ' check if there are no parameters
        If sPrintSpeed = "?" Then sPrintSpeed = PRINT_SPEED
        If sPrintDensity = "?" Then sPrintDensity = PRINT_DENSITY
        If sTransportSpeed = "?" Then sTransportSpeed = TRANSPORT_SPEED
        If sPrintPosition = "?" Then sPrintPosition = PRINT_POSITION

        ' set the parameter TextBoxes of the GUI
        cmbPrintSpeed.Text = sPrintSpeed
        cmbPrintDensity.Text = sPrintDensity
        cmbTransportSpeed.Text = sTransportSpeed
        ' The string is converted implicitly to the NumericUpDown's Decimal value.
        numPrintPosition.Value = sPrintPosition

        ' Any reply other than "1", including "?", selects the front side.
        If sEjectDirection = "1" Then radEjectDirBackside.Checked = True Else radEjectDirFrontside.Checked = True
        If sPrintKey = "1" Then radPrintKeyYes.Checked = True Else radPrintKeyNo.Checked = True
        If sTransparent = "1" Then
            radTransparentYes.Checked = True
            ' Transparent mode locks the eject-direction panel. The Yes handler below also forces
            ' the back side in that case.
            panEjectDirection.Enabled = False
        Else
            radTransparentNo.Checked = True
        End If
        ' The checkboxes are only ever checked here and are never explicitly unchecked by this
        ' method.
        If sTKoff = "1" Then chkTKoff.Checked = True
        If sSkip = "1" Then chkSkip.Checked = True
        If sStpCtr = "1" Then chkStpCtr.Checked = True


        noEvent = False
    End Sub

    ''' <summary>
    ''' Sends the new speed as ESC "j" + value + CR, so choosing "3" sends ESC "j3" CR. An empty
    ''' return is taken as success and calls Speichern.
    ''' </summary>
    Private Sub cmbPrintSpeed_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPrintSpeed.SelectedIndexChanged
        If noEvent = False Then
            If SendCommand(vbEsc & "j" & cmbPrintSpeed.Text & vbCr, cmbPrintSpeed) = "" Then
                Speichern()
            End If
            cmdExit.Focus()
        End If
    End Sub
    Private Sub cmbPrintDensity_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPrintDensity.SelectedIndexChanged
        If noEvent = False Then
            If SendCommand(vbEsc & "w" & cmbPrintDensity.Text & vbCr, cmbPrintDensity) = "" Then
                Speichern()
            End If
            cmdExit.Focus()
        End If
    End Sub
    Private Sub cmbTransportSpeed_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTransportSpeed.SelectedIndexChanged
        If noEvent = False Then
            If SendCommand(vbEsc & "h" & cmbTransportSpeed.Text & vbCr, cmbTransportSpeed) = "" Then
                Speichern()
            End If
            cmdExit.Focus()
        End If
    End Sub
    Private Sub numPrintPosition_ValueChanged(sender As Object, e As EventArgs) Handles numPrintPosition.ValueChanged
        If noEvent = False Then
            ' The Decimal value is turned into text for the command. For example, 12 sends ESC
            ' "p12" CR.
            If SendCommand(vbEsc & "p" & CStr(numPrintPosition.Value) & vbCr, numPrintPosition) = "" Then
                Speichern()
            End If
            cmdExit.Focus()
        End If
    End Sub
    ''' <summary>
    ''' CheckedChanged fires both when the button is checked and when it is unchecked, and this
    ''' handler sends its fixed "0" either way. A switch between the two eject buttons therefore
    ''' sends two commands.
    ''' </summary>
    Private Sub radEjectDirFrontside_CheckedChanged(sender As Object, e As EventArgs) Handles radEjectDirFrontside.CheckedChanged
        If noEvent = False Then
            If SendCommand(vbEsc & "k100;" & "0" & vbCr, radEjectDirFrontside) = "" Then
                Speichern()
            End If
            cmdExit.Focus()
        End If
    End Sub
    Private Sub radEjectDirBackside_CheckedChanged(sender As Object, e As EventArgs) Handles radEjectDirBackside.CheckedChanged
        If noEvent = False Then
            If SendCommand(vbEsc & "k100;" & "1" & vbCr, radEjectDirBackside) = "" Then
                Speichern()
            End If
            cmdExit.Focus()
        End If
    End Sub
    Private Sub radPrintKeyNo_CheckedChanged(sender As Object, e As EventArgs) Handles radPrintKeyNo.CheckedChanged
        If noEvent = False Then
            If SendCommand(vbEsc & "k001;" & "0" & vbCr, radPrintKeyNo) = "" Then
                Speichern()
            End If
            cmdExit.Focus()
        End If
    End Sub
    Private Sub radPrintKeyYes_CheckedChanged(sender As Object, e As EventArgs) Handles radPrintKeyYes.CheckedChanged
        If noEvent = False Then
            If SendCommand(vbEsc & "k001;" & "1" & vbCr, radPrintKeyYes) = "" Then
                Speichern()
            End If
            cmdExit.Focus()
        End If
    End Sub
    Private Sub radTransparentNo_CheckedChanged(sender As Object, e As EventArgs) Handles radTransparentNo.CheckedChanged
        If noEvent = False Then
            If SendCommand(vbEsc & "k200;" & "0" & vbCr, radTransparentNo) = "" Then
                ' Leaving transparent mode unlocks the eject-direction panel again, but only after
                ' the device accepted the change.
                panEjectDirection.Enabled = True
                Speichern()
            End If
            cmdExit.Focus()
        End If
    End Sub
    Private Sub radTransparentYes_CheckedChanged(sender As Object, e As EventArgs) Handles radTransparentYes.CheckedChanged
        If noEvent = False Then
            If SendCommand(vbEsc & "k200;" & "1" & vbCr, radTransparentYes) = "" Then
                ' Forces the back-side eject on the device directly. The next line sets the
                ' control to match while noEvent is False, so the eject handlers run as well.
                SendCommand(vbEsc & "k100;" & "1" & vbCr, radEjectDirFrontside)
                radEjectDirBackside.Checked = True
                panEjectDirection.Enabled = False
                Speichern()
            End If
            cmdExit.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The three checkbox flags send "1" or "0" from the Checked state. Unlike the other handlers,
    ''' they do not call Speichern or move the focus.
    ''' </summary>
    Private Sub chkTKoff_CheckedChanged(sender As Object, e As EventArgs) Handles chkTKoff.CheckedChanged
        If noEvent = False Then
            If chkTKoff.Checked = True Then
                SendCommand(vbEsc & "k008;" & "1" & vbCr, chkTKoff)
            Else
                SendCommand(vbEsc & "k008;" & "0" & vbCr, chkTKoff)
            End If
        End If
    End Sub
    Private Sub chkSkip_CheckedChanged(sender As Object, e As EventArgs) Handles chkSkip.CheckedChanged
        If noEvent = False Then
            If chkSkip.Checked = True Then
                SendCommand(vbEsc & "k080;" & "1" & vbCr, chkSkip)
            Else
                SendCommand(vbEsc & "k080;" & "0" & vbCr, chkSkip)
            End If
        End If
    End Sub
    Private Sub chkStpCtr_CheckedChanged(sender As Object, e As EventArgs) Handles chkStpCtr.CheckedChanged
        If noEvent = False Then
            If chkStpCtr.Checked = True Then
                SendCommand(vbEsc & "k800;" & "1" & vbCr, chkStpCtr)
            Else
                SendCommand(vbEsc & "k800;" & "0" & vbCr, chkStpCtr)
            End If
        End If
    End Sub
    ''' <summary>
    ''' With noEvent False, each assignment that actually changes a control raises its handler and
    ''' sends that default to the device. Controls already at their default send nothing.
    ''' </summary>
    Private Sub cmdDefSettings_Click(sender As Object, e As EventArgs) Handles cmdDefSettings.Click
        cmbPrintSpeed.Text = PRINT_SPEED
        cmbPrintDensity.Text = PRINT_DENSITY
        cmbTransportSpeed.Text = TRANSPORT_SPEED
        numPrintPosition.Value = PRINT_POSITION
        radEjectDirFrontside.Checked = True
        radPrintKeyNo.Checked = True
        radTransparentNo.Checked = True
        chkTKoff.Checked = False
        chkSkip.Checked = False
        chkStpCtr.Checked = False

    End Sub

#End Region

#Region "COMPORT --> Setup"

    Private Sub SetupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetupToolStripMenuItem.Click
        menuSetup.PerformClick()
    End Sub

    ''' <summary>
    ''' Loads the Setup page the same way as the Setting page, using the "y91" to "y95" read
    ''' commands.
    ''' </summary>
    Private Sub menuSetup_Click(sender As Object, e As EventArgs) Handles menuSetup.Click
        ' The same re-entry guard as the Setting page, keyed on "Setup".
        If sMenuPosition = "Setup" And boTasteRefresh = False Then
            'no new call of the content after display update!!!
            Exit Sub
        End If


        SelectMenu("Setup")
        labMessage.Text = ""
        Display()
        boTasteRefresh = False
        noEvent = True

        SetFieldColor(Color.Gray)
        SetFieldDefault()

        Application.DoEvents()
        Thread.Sleep(500)

        SetFieldColor(Color.Black)


        ' read system parameters
        sTofPosition = SendCommand(vbEsc & "y91" & vbCr, numTofPosition)
        sEndPosition = SendCommand(vbEsc & "y92" & vbCr, numEndPosition)
        sUrefStepperFP = SendCommand(vbEsc & "y93" & vbCr, numUrefStepperFP)
        sUrefStepperHP = SendCommand(vbEsc & "y94" & vbCr, numUrefStepperHP)
        sUrefAufwickler = SendCommand(vbEsc & "y95" & vbCr, numUrefAufwickler)

        ' set default values, if there are no parameters
        If sTofPosition = "?" Then sTofPosition = TOF_POSITION
        If sEndPosition = "?" Then sEndPosition = END_POSITION
        If sUrefStepperFP = "?" Then sUrefStepperFP = T_STEPPER_FP
        If sUrefStepperHP = "?" Then sUrefStepperHP = T_STEPPER_HP
        If sUrefAufwickler = "?" Then sUrefAufwickler = T_AUFWICKLER

        ' print the parameter
        Try
            numTofPosition.Value = sTofPosition
            numEndPosition.Value = sEndPosition
            numUrefStepperFP.Value = sUrefStepperFP
            numUrefStepperHP.Value = sUrefStepperHP
            numUrefAufwickler.Value = sUrefAufwickler

        Catch ex As Exception
            labMessage.ForeColor = Color.Red
            labMessage.Text = "+++ one or more parameter not in valid area +++"
        End Try

        noEvent = False
    End Sub

    ''' <summary>
    ''' Setup values are only sent, not stored. Enabling cmdSpeichernSetup marks them as unsaved,
    ''' which is what the disconnect handler checks.
    ''' </summary>
    Private Sub numTofPosition_ValueChanged(sender As Object, e As EventArgs) Handles numTofPosition.ValueChanged
        If noEvent = False Then
            ' Write commands put a ";" between the selector and the value. For example, 150 sends
            ' ESC "y91;150" CR.
            SendCommand(vbEsc & "y91" & ";" & numTofPosition.Value & vbCr, numTofPosition)
            cmdSpeichernSetup.Enabled = True
            cmdSpeichernSetup.Focus()
        End If
    End Sub
    Private Sub numEndPosition_ValueChanged(sender As Object, e As EventArgs) Handles numEndPosition.ValueChanged
        If noEvent = False Then
            SendCommand(vbEsc & "y92" & ";" & numEndPosition.Value & vbCr, numEndPosition)
            cmdSpeichernSetup.Enabled = True
            cmdSpeichernSetup.Focus()
        End If
    End Sub
    Private Sub numUrefStepperFP_ValueChanged(sender As Object, e As EventArgs) Handles numUrefStepperFP.ValueChanged
        If noEvent = False Then
            SendCommand(vbEsc & "y93" & ";" & numUrefStepperFP.Value & vbCr, numUrefStepperFP)
            cmdSpeichernSetup.Enabled = True
            cmdSpeichernSetup.Focus()
        End If
    End Sub
    Private Sub numUrefStepperHP_ValueChanged(sender As Object, e As EventArgs) Handles numUrefStepperHP.ValueChanged
        If noEvent = False Then
            SendCommand(vbEsc & "y94" & ";" & numUrefStepperHP.Value & vbCr, numUrefStepperHP)
            cmdSpeichernSetup.Enabled = True
            cmdSpeichernSetup.Focus()
        End If
    End Sub
    Private Sub numUrefAufwickler_ValueChanged(sender As Object, e As EventArgs) Handles numUrefAufwickler.ValueChanged
        If noEvent = False Then
            SendCommand(vbEsc & "y95" & ";" & numUrefAufwickler.Value & vbCr, numUrefAufwickler)
            cmdSpeichernSetup.Enabled = True
            cmdSpeichernSetup.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The default buttons only set the control. The resulting ValueChanged sends the value and
    ''' marks it unsaved, but only if the value actually changes.
    ''' </summary>
    Private Sub cmdDefTofPosition_Click(sender As Object, e As EventArgs) Handles cmdDefTofPosition.Click
        numTofPosition.Value = TOF_POSITION
    End Sub
    Private Sub cmdDefEndPosition_Click(sender As Object, e As EventArgs) Handles cmdDefEndPosition.Click
        numEndPosition.Value = END_POSITION
    End Sub
    Private Sub cmdDefUrefStepperFP_Click(sender As Object, e As EventArgs) Handles cmdDefUrefStepperFP.Click
        numUrefStepperFP.Value = T_STEPPER_FP
    End Sub
    Private Sub cmdDefUrefStepperHP_Click(sender As Object, e As EventArgs) Handles cmdDefUrefStepperHP.Click
        numUrefStepperHP.Value = T_STEPPER_HP
    End Sub
    Private Sub cmdDefUrefAufwickler_Click(sender As Object, e As EventArgs) Handles cmdDefUrefAufwickler.Click
        numUrefAufwickler.Value = T_AUFWICKLER
    End Sub
    ''' <summary>
    ''' Asks the device to store the values with ESC "S" CR and expects a reply starting with "+".
    ''' </summary>
    Private Sub cmdSpeichernSetup_Click(sender As Object, e As EventArgs) Handles cmdSpeichernSetup.Click
        ' The upper-case caption signals that the save is running. It is restored only on success.
        cmdSpeichernSetup.Text = "SPEICHERN"
        cmdSpeichernSetup.ForeColor = Color.Blue
        ' Old input is dropped so the reply read next belongs to this command.
        SerialPort1.DiscardInBuffer()
        SerialPort1.Write(vbEsc & "S" & vbCr)
        Try
            PseudoBuffer = SerialPort1.ReadTo(vbCr)
            ' An empty reply makes PseudoBuffer(0) throw, which ends in the Catch with the same
            ' message as a wrong reply. In both failure cases the button stays enabled, so the
            ' disconnect warning remains.
            If PseudoBuffer(0) = "+" Then
                Thread.Sleep(500)
                cmdSpeichernSetup.Text = "Speichern"
                cmdSpeichernSetup.ForeColor = Color.Black
                cmdSpeichernSetup.Enabled = False
            Else
                labMessage.ForeColor = Color.Red
                labMessage.Text = "+++ response is missing +++"
            End If
        Catch ex As Exception
            labMessage.ForeColor = Color.Red
            labMessage.Text = "+++ response is missing +++"
        End Try
    End Sub

#End Region

#Region "COMPORT --> Sensors"
    Private Sub SensorsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SensorsToolStripMenuItem.Click
        menuSensors.PerformClick()
    End Sub

    ''' <summary>
    ''' Loads the Sensors page: two sensor values, each split into two fields, plus a five-character
    ''' status word.
    ''' </summary>
    Private Sub menuSensors_Click(sender As Object, e As EventArgs) Handles menuSensors.Click

        If sMenuPosition = "Sensors" And boTasteRefresh = False Then
            'no new call of the content after display update!!!
            Exit Sub
        End If

        SelectMenu("Sensors")
        labMessage.Text = ""
        Display()
        boTasteRefresh = False
        noEvent = True

        SetFieldColor(Color.Gray)
        SetFieldDefault()

        ' All five status buttons are cleared first, because the status word below only ever sets
        ' them.
        RadioButton1.Checked = False
        RadioButton2.Checked = False
        RadioButton3.Checked = False
        RadioButton4.Checked = False
        RadioButton5.Checked = False

        Application.DoEvents()
        Thread.Sleep(500)

        SetFieldColor(Color.Black)


        ' get the system parameters
        sUrefSensor1 = SendCommand(vbEsc & "yS1" & vbCr, numUrefTSensor1)
        sUrefSensor2 = SendCommand(vbEsc & "yS2" & vbCr, numUrefTSensor2)
        ' RadioButton1 is passed only as the control for this read. The reply drives all five
        ' buttons.
        sSensorStatus = SendCommand(vbEsc & "y96" & vbCr, RadioButton1)

        ' A missing reply gives the default "2500;0000", which is split like a reply.
        If sUrefSensor1 = "?" Then
            sUrefSensor1 = T_SENSOR1 & ";0000"
        End If
        ' The reply must have at least 9 characters with four digits, a separator, then four
        ' digits. A reply of "1234;0567" gives "1234" for the numeric field and "0567" for the
        ' text box.
        sUrefTSensor1 = sUrefSensor1.Substring(0, 4)
        sUrefRSensor1 = sUrefSensor1.Substring(5, 4)
        If sUrefSensor2 = "?" Then
            sUrefSensor2 = T_SENSOR2 & ";0000"
        End If
        sUrefTSensor2 = sUrefSensor2.Substring(0, 4)
        sUrefRSensor2 = sUrefSensor2.Substring(5, 4)

        If sSensorStatus = "?" Then
            sSensorStatus = "00000"
        End If


        ' set the parameter TextBoxes of the GUI
        numUrefTSensor1.Value = sUrefTSensor1
        txtRSensor1.Text = sUrefRSensor1
        numUrefTSensor2.Value = sUrefTSensor2
        txtRSensor2.Text = sUrefRSensor2
        ' Position 0 to 4 of the status word map to RadioButton1 to RadioButton5, and only the
        ' character "1" sets a button. The "00000" default leaves all of them unchecked.
        If sSensorStatus(0) = "1" Then RadioButton1.Checked = True
        If sSensorStatus(1) = "1" Then RadioButton2.Checked = True

        If sSensorStatus(2) = "1" Then RadioButton3.Checked = True
        If sSensorStatus(3) = "1" Then RadioButton4.Checked = True
        If sSensorStatus(4) = "1" Then RadioButton5.Checked = True

        noEvent = False
    End Sub

    ''' <summary>
    ''' Writes the new value, then reads the sensor back so that both the numeric field and the
    ''' second part shown in txtRSensor1 show the device's current state.
    ''' </summary>
    Private Sub numUrefTSensor1_ValueChanged(sender As Object, e As EventArgs) Handles numUrefTSensor1.ValueChanged
        If noEvent = False Then
            SendCommand(vbEsc & "yS1" & ";" & numUrefTSensor1.Value & vbCr, numUrefTSensor1)
            sUrefSensor1 = SendCommand(vbEsc & "yS1" & vbCr, numUrefTSensor1)
            If sUrefSensor1 = "?" Then
                sUrefSensor1 = T_SENSOR1 & ";0000"
            End If
            sUrefTSensor1 = sUrefSensor1.Substring(0, 4)
            sUrefRSensor1 = sUrefSensor1.Substring(5, 4)
            ' Setting Value raises this handler again only if the read-back value differs from the
            ' one just written.
            numUrefTSensor1.Value = sUrefTSensor1
            txtRSensor1.Text = sUrefRSensor1
            ' Marks sensor values as unsaved through cmdSpeichernSensors, just as the Setup page
            ' does with cmdSpeichernSetup.
            cmdSpeichernSensors.Enabled = True
            cmdSpeichernSensors.Focus()
        End If
    End Sub

#End Region

End Class
