' Runs the main window's startup, shutdown, reset and live display for a device on the serial
' port. Every command is ESC, a short text and CR, and replies are read up to CR. Form1_Load lays
' out the pages, disables everything except Connect and Exit, fills the port list and opens the
' Connection page. menuConnection_Click accepts the device only if its "!v" reply names a Shield,
' then fills the info box and calls Display. Display fills either the standard panel or the F1
' panel, chosen by boF1, and the clear and F1 buttons call it again. The shared flags noEvent,
' sMenuPosition and boTasteRefresh link these handlers.
Option Explicit On
Option Strict Off

Imports System
Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '----------------------------------------------- Init after start

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '### The order of arrangement of panels is crucial.
        '    This applies to both the designer window and the
        '    addition of commands "Me.Controls.Add"
        '    carry.

        ' the correct order is set in Designer!

        Me.Controls.Add(panConnection)
        ' All six pages are added to the form here and then moved to the same spot, so they lie
        ' stacked in this order.
        Me.Controls.Add(panSettings)
        Me.Controls.Add(panSetup)
        Me.Controls.Add(panSensors)
        Me.Controls.Add(panTest)
        Me.Controls.Add(panSystem)

        ' Each page gets the same position, 228,27, so only the visible one is seen.
        panConnection.Left = 228
        panConnection.Top = 27
        panSettings.Left = 228
        panSettings.Top = 27
        panSetup.Left = 228
        panSetup.Top = 27
        panSensors.Left = 228
        panSensors.Top = 27
        panTest.Left = 228
        panTest.Top = 27
        panSystem.Left = 228
        panSystem.Top = 27
        ' Both display panels sit at 3,3. Display shows one and hides the other.
        panDisplayStandard.Left = 3
        panDisplayStandard.Top = 3
        panDisplayF1.Left = 3
        panDisplayF1.Top = 3

        '- Variable reset -----------------------------------

        '- purely cosmetic -
        cmdSpeichernSetup.Enabled = False
        ' Only Exit and Connect start enabled, and every other command and menu is disabled until
        ' later.
        cmdExit.Enabled = True
        cmdRefresh.Enabled = False
        cmdReset.Enabled = False
        cmdDisplayRefresh.Enabled = False
        cmdDisplayRefreshLive.Enabled = False
        cmdDisplayFF.Enabled = False
        cmdDisplayDC.Enabled = False
        cmdDisplayF1.Enabled = False
        cmdDisplayClear.Enabled = False
        cmdConnect.Enabled = True
        cmdDisconnect.Enabled = False
        menuConnection.Enabled = False
        menuSetting.Enabled = False
        menuSetup.Enabled = False
        menuSensors.Enabled = False
        menuTest.Enabled = False
        menuSystem.Enabled = False

        panDisplayF1.Visible = False
        panDisplayStandard.Visible = True

        FirmwareUpdateToolStripMenuItem.Enabled = False
        ParameterUploadToolStripMenuItem.Enabled = False

        labMessage.Text = ""


        ' Both password boxes show "*" in place of the typed characters.
        Form2_PW.txtPassword.PasswordChar = "*"
        Form3_PW.txtPassword.PasswordChar = "*"


        ' find available serial ports
        noEvent = True
        ' If no port exists, GetPortNames returns an empty array and myPort(0) throws, so control
        ' goes to the Catch and the application exits.
        Try
            myPort = IO.Ports.SerialPort.GetPortNames()
            cmbCOM.Items.AddRange(myPort)
            ' The first port in the list and 19200 baud are the starting values.
            cmbCOM.Text = myPort(0)
            cmbBaud.Text = CStr(19200)
            ' The saved port and baud rate override the defaults set just above. The defaults stay
            ' only if these assignments are never reached.
            ' No item stays selected for a saved port that is not in the list, so that the user can
            ' still choose the first one.
            cmbCOM.SelectedIndex = -1
            cmbCOM.Text = My.Settings.dynComPort
            cmbBaud.Text = My.Settings.dynBaudrate
        Catch ex As Exception
            MsgBox("No suitable interface found. Unable to launch the application!", _
                     vbExclamation, "Message")
            ' The port is closed only if it is open, so the exit path works even before any
            ' connection.
            If SerialPort1.IsOpen Then
                SerialPort1.Close()
            End If
            Application.Exit()
        End Try

        ' noEvent is True from the start of the port setup until this line.
        noEvent = False

        ' The application always opens on the Connection page.
        SelectMenu("Connection")

        labVersionsCheckFW.Text = ""
        labVersionsCheckSC.Text = ""

    End Sub


    '----------------------------------------------- finished

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' reset and close interface

        If SerialPort1.IsOpen Then
            ' reset SC
            SerialPort1.Write(Chr(27) & "#*" & Chr(13))
            ' close interface
            SerialPort1.Close()
        End If

    End Sub

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click

        ' The menu item clicks the Exit button, so the same unsaved-EEPROM warning applies.
        cmdExit.PerformClick()

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        Dim iAuswahl As Integer


        ' The save button being enabled means the setup has not yet been written to EEPROM.
        ' Choosing Cancel keeps the application and the port as they are.
        If cmdSpeichernSetup.Enabled = True Then
            iAuswahl = MsgBox("Data were not stored in EEPROM!", vbOKCancel + vbExclamation, "Info")
            If iAuswahl = vbCancel Then Exit Sub
        End If

        ' The port gets the same ESC "#*" CR reset as in FormClosing. It is closed here, so when
        ' Application.Exit raises FormClosing, IsOpen is False there and the reset is not sent
        ' again.
        If SerialPort1.IsOpen Then
            ' reset SC
            SerialPort1.Write(Chr(27) & "#*" & Chr(13))
            ' close interface
            SerialPort1.Close()

        End If
        Application.Exit()

    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click

        ' This flag makes the menu handler run again even when its page is already selected. It is
        ' checked and cleared in the menu handlers.
        boTasteRefresh = True

        ' The refresh clicks the menu item of the current page. Any other value, such as "xxx",
        ' clicks nothing and leaves boTasteRefresh set.
        Select Case sMenuPosition

            Case "Connection"
                menuConnection.PerformClick()

            Case "Setting"
                menuSetting.PerformClick()

            Case "Setup"
                menuSetup.PerformClick()

            Case "Sensors"
                menuSensors.PerformClick()

            Case "Test"
                menuTest.PerformClick()

            Case "System"
                menuSystem.PerformClick()

        End Select

    End Sub


    '----------------------------------------------- Reset

    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click

        ' Reset SC
        SerialPort1.Write(Chr(27) & "!!" & Chr(13))
        ' The device gets half a second before its reply is read up to CR. The reply's content is
        ' not used.
        Threading.Thread.Sleep(500)

        Try
            SerialPort1.ReadTo(Chr(13))
            ' "xxx" matches no page name, so the Connection handler does not exit early. It runs
            ' its full check and then the session is disconnected.
            sMenuPosition = "xxx"
            menuConnection.PerformClick()
            cmdDisconnect.PerformClick()
        Catch ex As Exception
            ' If the read fails, nothing is reset or disconnected and only the message is shown.
            labMessage.ForeColor = Color.Red
            labMessage.Text = "+++ response is missing +++"
        End Try

    End Sub


    '----------------------------------------------- Display

    Public Sub Display()


        If boF1 = False Then

            panDisplayF1.Visible = False
            panDisplayStandard.Visible = True

            labDisplayLine1.Text = ""
            labDisplayStatus.Text = ""

            labDisplayLine1.Text = SendCommand(Chr(27) & "y901" & Chr(13))
            labDisplayStatus.Text = SendCommand(Chr(27) & "!f" & Chr(13), labDisplayStatus)


        Else

            panDisplayStandard.Visible = False
            panDisplayF1.Visible = True

            labDisplayTypeDevice.Text = SendCommand(Chr(27) & "y8b" & Chr(13), labDisplayTypeDevice)

            labDisplayCtrPrint.Text = SendCommand(Chr(27) & "y74" & Chr(13), labDisplayCtrPrint)

            ' "y903" is sent twice, once for each label. Characters 1–4 give the actual value and
            ' characters 6–9 the target, and position 5 is skipped. For a reply "ABCD;WXYZ", the
            ' labels show "ABCD" and "(WXYZ)".
            labDisplayTagKennungIst.Text = Mid(SendCommand(Chr(27) & "y903" & Chr(13), labDisplayTagKennungIst), 1, 4)

            labDisplayTagKennungSoll.Text = "(" & _
                Mid(SendCommand(Chr(27) & "y903" & Chr(13), labDisplayTagKennungSoll), 6, 4) & ")"

            labDisplayTagInfo.Text = SendCommand(Chr(27) & "y905" & Chr(13), labDisplayTagInfo)

        End If

    End Sub

    Private Sub cmdDisplayRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisplayRefresh.Click

        Call Display()

    End Sub

    '--------------------------

    Private Sub cmdDisplayFF_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisplayFF.MouseDown
        ' Pressing the button sends "y11;1" and releasing it sends "y11;0", so the function stays
        ' on only while the button is held. Input is discarded before and after each write, and no
        ' reply is read.
        SerialPort1.DiscardInBuffer()
        SerialPort1.Write(Chr(27) & "y11;1" & Chr(13))
        SerialPort1.DiscardInBuffer()
        Threading.Thread.Sleep(200)
    End Sub

    Private Sub cmdDisplayFF_MouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisplayFF.MouseUp
        SerialPort1.DiscardInBuffer()
        SerialPort1.Write(Chr(27) & "y11;0" & Chr(13))
        SerialPort1.DiscardInBuffer()
        Threading.Thread.Sleep(200)
    End Sub


    '--------------------------

    Private Sub cmdDisplayDC_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisplayDC.MouseDown
        ' The same press-and-release pattern is used with "y13", but without the 200 ms pause.
        SerialPort1.DiscardInBuffer()
        SerialPort1.Write(Chr(27) & "y13;1" & Chr(13))
        SerialPort1.DiscardInBuffer()
    End Sub

    Private Sub cmdDisplayDC_MouseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisplayDC.MouseUp
        SerialPort1.DiscardInBuffer()
        SerialPort1.Write(Chr(27) & "y13;0" & Chr(13))
        SerialPort1.DiscardInBuffer()
    End Sub


    '--------------------------

    Private Sub cmdDisplayClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisplayClear.Click

        ' The status label is cleared at once, and after the pause Display reads all fields again.
        SendCommand(Chr(27) & "!c" & Chr(13))
        labDisplayStatus.Text = ""
        ' Wait 200ms
        Threading.Thread.Sleep(200)
        Call Display()

    End Sub

    '--------------------------

    Private Sub cmdDisplayF1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisplayF1.Click

        ' Each click switches boF1, and Display then swaps which panel is visible.
        If boF1 = True Then
            boF1 = False
        Else
            boF1 = True
        End If
        Call Display()

    End Sub

    Private Sub ConnectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectionToolStripMenuItem.Click

        ' The menu item calls the Connection page's handler.
        menuConnection.PerformClick()

    End Sub

    '----------------------------------------------- start connection to SC

    Private Sub menuConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuConnection.Click
        ' ### init  ####

        If sMenuPosition = "Connection" And boTasteRefresh = False Then
            ' Opening the page that is already shown does nothing, unless cmdRefresh set
            ' boTasteRefresh first.
            Exit Sub
        End If

        ' References Menu and options
        SelectMenu("Connection")
        ' The refresh flag is cleared at once, so only one pass runs again.
        boTasteRefresh = False

        noEvent = True

        _SHIELD_VERSION = False
        ' The fields turn gray and go back to their defaults. DoEvents repaints them before the
        ' 500 ms pause and the switch back to black.
        SetFieldColor(Color.Gray)
        SetFieldDefault()

        Application.DoEvents()
        Threading.Thread.Sleep(500)

        SetFieldColor(Color.Black)

        Try
            SerialPort1.Write(Chr(27) & "!v" & Chr(13))
            sMessage = SerialPort1.ReadTo(Chr(13))

            ' Only the spellings "Shield" and "SHIELD" are accepted. For example, "shield" leaves
            ' _SHIELD_VERSION False and the device is rejected as invalid.
            If sMessage.Contains("Shield") Then
                _SHIELD_VERSION = True
            End If
            If sMessage.Contains("SHIELD") Then
                _SHIELD_VERSION = True
            End If

        Catch ex As Exception
            ' A failed write or read means no device answered, so the session is disconnected.
            labMessage.ForeColor = Color.Red
            labMessage.Text = SerialPort1.PortName & ": device not found"
            Application.DoEvents()
            cmdDisconnect.PerformClick()
            Exit Sub
        End Try

        If _SHIELD_VERSION = False Then
            labMessage.ForeColor = Color.Red
            labMessage.Text = SerialPort1.PortName & ": invalid device"
            Application.DoEvents()
            ' The pause keeps the invalid-device message on screen for 2 seconds before
            ' disconnecting.
            Threading.Thread.Sleep(2000)
            cmdDisconnect.PerformClick()
            Exit Sub
        End If

        ' After the device is accepted, "!v" is sent a second time and its reply fills the
        ' connection info box.
        txtConInfo.Text = SendCommand(Chr(27) & "!v" & Chr(13), txtConInfo)

        Call Display()

        ' noEvent is cleared only when the full connect succeeds. Both early exits above leave it
        ' True.
        noEvent = False

    End Sub

End Class
