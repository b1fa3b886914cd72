Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents panConnection As System.Windows.Forms.Panel
    Friend WithEvents panSettings As System.Windows.Forms.Panel
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents menuConnection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSensors As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSystem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panSetup As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdDisconnect As System.Windows.Forms.Button
    Friend WithEvents cmbBaud As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCOM As System.Windows.Forms.ComboBox
    Friend WithEvents cmdConnect As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents txtConInfo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
    Friend WithEvents DateiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtrasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BearbeitenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SensorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SystemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuPasswordService As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents labPrintSpeed As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents numPrintPosition As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbPrintSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbPrintDensity As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTransportSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmdSpeichernSetup As System.Windows.Forms.Button
    Friend WithEvents radPrintKeyNo As System.Windows.Forms.RadioButton
    Friend WithEvents radPrintKeyYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents radEjectDirBackside As System.Windows.Forms.RadioButton
    Friend WithEvents radEjectDirFrontside As System.Windows.Forms.RadioButton
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents panEjectDirection As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents cmdDefSettings As System.Windows.Forms.Button

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Creates the controls of the main window: the menus, the six page panels at (228, 27) and the
    'display panel below them, which shows on every page.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip2 = New MenuStrip()
        Me.MenuStrip1 = New MenuStrip()
        Me.DateiToolStripMenuItem = New ToolStripMenuItem()
        Me.BeendenToolStripMenuItem = New ToolStripMenuItem()
        Me.BearbeitenToolStripMenuItem = New ToolStripMenuItem()
        Me.ConnectionToolStripMenuItem = New ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New ToolStripMenuItem()
        Me.SetupToolStripMenuItem = New ToolStripMenuItem()
        Me.SensorsToolStripMenuItem = New ToolStripMenuItem()
        Me.TestToolStripMenuItem = New ToolStripMenuItem()
        Me.SystemToolStripMenuItem = New ToolStripMenuItem()
        Me.ExtrasToolStripMenuItem = New ToolStripMenuItem()
        Me.ToolStripMenuPasswordService = New ToolStripMenuItem()
        Me.ToolStripMenuPasswordAdmin = New ToolStripMenuItem()
        Me.FirmwareUpdateToolStripMenuItem = New ToolStripMenuItem()
        Me.ShieldControlUpdateToolStripMenuItem = New ToolStripMenuItem()
        Me.ParameterUploadToolStripMenuItem = New ToolStripMenuItem()
        Me.FirmwareToolStripMenuItem = New ToolStripMenuItem()
        Me.HilfeToolStripMenuItem = New ToolStripMenuItem()
        Me.ManualShielPrinterToolStripMenuItem = New ToolStripMenuItem()
        Me.VeldatroOnTheWebToolStripMenuItem = New ToolStripMenuItem()
        Me.AboutShieldControlToolStripMenuItem = New ToolStripMenuItem()
        Me.menuConnection = New ToolStripMenuItem()
        Me.menuSetting = New ToolStripMenuItem()
        Me.menuSetup = New ToolStripMenuItem()
        Me.menuSensors = New ToolStripMenuItem()
        Me.menuTest = New ToolStripMenuItem()
        Me.menuSystem = New ToolStripMenuItem()
        Me.panConnection = New Panel()
        Me.Label3 = New Label()
        Me.cmbCOM = New ComboBox()
        Me.Label5 = New Label()
        Me.cmbBaud = New ComboBox()
        Me.cmdConnect = New Button()
        Me.cmdDisconnect = New Button()
        Me.Label6 = New Label()
        Me.txtConInfo = New TextBox()
        Me.labVersionsCheckSC = New Label()
        Me.labVersionsCheckFW = New Label()
        Me.panSettings = New Panel()
        Me.Label10 = New Label()
        Me.cmbPrintSpeed = New ComboBox()
        Me.Label11 = New Label()
        Me.cmbPrintDensity = New ComboBox()
        Me.Label12 = New Label()
        Me.cmbTransportSpeed = New ComboBox()
        Me.Label13 = New Label()
        Me.numPrintPosition = New NumericUpDown()
        Me.panEjectDirection = New Panel()
        Me.Label20 = New Label()
        Me.radEjectDirFrontside = New RadioButton()
        Me.radEjectDirBackside = New RadioButton()
        Me.Panel6 = New Panel()
        Me.Label21 = New Label()
        Me.radPrintKeyNo = New RadioButton()
        Me.radPrintKeyYes = New RadioButton()
        Me.panTransparent = New Panel()
        Me.Label46 = New Label()
        Me.radTransparentNo = New RadioButton()
        Me.radTransparentYes = New RadioButton()
        Me.chkTKoff = New CheckBox()
        Me.chkSkip = New CheckBox()
        Me.chkStpCtr = New CheckBox()
        Me.cmdDefSettings = New Button()
        Me.panSetup = New Panel()
        Me.Label23 = New Label()
        Me.numTofPosition = New NumericUpDown()
        Me.cmdDefTofPosition = New Button()
        Me.Label25 = New Label()
        Me.numEndPosition = New NumericUpDown()
        Me.cmdDefEndPosition = New Button()
        Me.Label27 = New Label()
        Me.numUrefStepperFP = New NumericUpDown()
        Me.cmdDefUrefStepperFP = New Button()
        Me.Label28 = New Label()
        Me.numUrefStepperHP = New NumericUpDown()
        Me.cmdDefUrefStepperHP = New Button()
        Me.Label29 = New Label()
        Me.numUrefAufwickler = New NumericUpDown()
        Me.cmdDefUrefAufwickler = New Button()
        Me.cmdSpeichernSetup = New Button()
        Me.panSensors = New Panel()
        Me.Label37 = New Label()
        Me.Label38 = New Label()
        Me.numUrefTSensor1 = New NumericUpDown()
        Me.Label39 = New Label()
        Me.txtRSensor1 = New TextBox()
        Me.cmdGoCardInput = New Button()
        Me.Label40 = New Label()
        Me.Label41 = New Label()
        Me.numUrefTSensor2 = New NumericUpDown()
        Me.Label42 = New Label()
        Me.txtRSensor2 = New TextBox()
        Me.cmdGoCardSynchr = New Button()
        Me.Label47 = New Label()
        Me.Panel16 = New Panel()
        Me.RadioButton1 = New RadioButton()
        Me.Panel14 = New Panel()
        Me.RadioButton2 = New RadioButton()
        Me.Panel13 = New Panel()
        Me.RadioButton3 = New RadioButton()
        Me.Panel12 = New Panel()
        Me.RadioButton4 = New RadioButton()
        Me.Panel11 = New Panel()
        Me.RadioButton5 = New RadioButton()
        Me.cmdSpeichernSensors = New Button()
        Me.panTest = New Panel()
        Me.Label70 = New Label()
        Me.Panel27 = New Panel()
        Me.RadioButton11 = New RadioButton()
        Me.Panel26 = New Panel()
        Me.RadioButton12 = New RadioButton()
        Me.Panel25 = New Panel()
        Me.RadioButton13 = New RadioButton()
        Me.Panel24 = New Panel()
        Me.RadioButton14 = New RadioButton()
        Me.Panel23 = New Panel()
        Me.RadioButton15 = New RadioButton()
        Me.Label67 = New Label()
        Me.cmdTestFeeder = New Button()
        Me.cmdTestTransportgeschwindigkeit = New Button()
        Me.cmdTestDruckgeschwindigkeit = New Button()
        Me.cmdTestFolientransport = New Button()
        Me.Label66 = New Label()
        Me.cmdDruckwalzeOpen = New Button()
        Me.cmdDruckwalzeClose = New Button()
        Me.cmdDruckwalze = New Button()
        Me.panSystem = New Panel()
        Me.Label48 = New Label()
        Me.txtTypeBoard = New TextBox()
        Me.Label51 = New Label()
        Me.txtTypeDevice = New TextBox()
        Me.Label59 = New Label()
        Me.txtCtrPrint = New TextBox()
        Me.chkSetup = New CheckBox()
        Me.cmdClearSetup = New Button()
        Me.chkMakro = New CheckBox()
        Me.cmdClearMacro = New Button()
        Me.cmdClearEEPROM = New Button()
        Me.chkTagLesen = New CheckBox()
        Me.Label22 = New Label()
        Me.txtAdrRDK1 = New TextBox()
        Me.Label56 = New Label()
        Me.numTagKennung = New NumericUpDown()
        Me.Label64 = New Label()
        Me.cmbFehlertoleranz = New ComboBox()
        Me.cmdInit = New Button()
        Me.panDisplay = New Panel()
        Me.panDisplayStandard = New Panel()
        Me.labDisplayLine1 = New Label()
        Me.labDisplayStatus = New Label()
        Me.panDisplayF1 = New Panel()
        Me.Label126 = New Label()
        Me.labDisplayTypeDevice = New Label()
        Me.Label127 = New Label()
        Me.labDisplayCtrPrint = New Label()
        Me.Label130 = New Label()
        Me.labDisplayTagKennungIst = New Label()
        Me.labDisplayTagKennungSoll = New Label()
        Me.Label52 = New Label()
        Me.labDisplayTagInfo = New Label()
        Me.cmdDisplayRefresh = New Button()
        Me.cmdDisplayRefreshLive = New Button()
        Me.cmdDisplayFF = New Button()
        Me.cmdDisplayDC = New Button()
        Me.cmdDisplayF1 = New Button()
        Me.cmdDisplayClear = New Button()
        Me.cmdRefresh = New Button()
        Me.cmdReset = New Button()
        Me.cmdExit = New Button()
        Me.labMessage = New Label()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.FolderBrowserDialog1 = New FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'MenuStrip2
        '
        Me.MenuStrip2.Items.AddRange(New ToolStripItem() {Me.DateiToolStripMenuItem, Me.BearbeitenToolStripMenuItem, Me.ExtrasToolStripMenuItem, Me.HilfeToolStripMenuItem})
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.DateiToolStripMenuItem.Text = "&File"
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.BeendenToolStripMenuItem})
        Me.BeendenToolStripMenuItem.Text = "E&xit"
        Me.BearbeitenToolStripMenuItem.Text = "&Edit"
        Me.BearbeitenToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ConnectionToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.SetupToolStripMenuItem, Me.SensorsToolStripMenuItem, Me.TestToolStripMenuItem, Me.SystemToolStripMenuItem})
        Me.ConnectionToolStripMenuItem.Text = "Connection"
        Me.ConnectionToolStripMenuItem.Enabled = False
        Me.SettingsToolStripMenuItem.Text = "Settings"
        Me.SettingsToolStripMenuItem.Enabled = False
        Me.SetupToolStripMenuItem.Text = "Setup"
        Me.SetupToolStripMenuItem.Enabled = False
        Me.SensorsToolStripMenuItem.Text = "Sensors"
        Me.SensorsToolStripMenuItem.Enabled = False
        Me.TestToolStripMenuItem.Text = "Test"
        Me.TestToolStripMenuItem.Enabled = False
        Me.SystemToolStripMenuItem.Text = "System"
        Me.SystemToolStripMenuItem.Enabled = False
        Me.ExtrasToolStripMenuItem.Text = "E&xtras"
        Me.ExtrasToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuPasswordService, Me.ToolStripMenuPasswordAdmin, Me.FirmwareUpdateToolStripMenuItem, Me.ShieldControlUpdateToolStripMenuItem, Me.ParameterUploadToolStripMenuItem, Me.FirmwareToolStripMenuItem})
        Me.ToolStripMenuPasswordService.Text = "Service password"
        Me.ToolStripMenuPasswordAdmin.Text = "Admin password"
        Me.FirmwareUpdateToolStripMenuItem.Text = "Firmware update"
        Me.ShieldControlUpdateToolStripMenuItem.Text = "ShieldControl update"
        Me.ParameterUploadToolStripMenuItem.Text = "Parameter upload"
        Me.FirmwareToolStripMenuItem.Text = "Firmware"
        Me.HilfeToolStripMenuItem.Text = "&Help"
        Me.HilfeToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ManualShielPrinterToolStripMenuItem, Me.VeldatroOnTheWebToolStripMenuItem, Me.AboutShieldControlToolStripMenuItem})
        Me.ManualShielPrinterToolStripMenuItem.Text = "Manual Shield printer"
        Me.VeldatroOnTheWebToolStripMenuItem.Text = "On the web"
        Me.VeldatroOnTheWebToolStripMenuItem.Enabled = False
        Me.AboutShieldControlToolStripMenuItem.Text = "About ShieldControl"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New ToolStripItem() {Me.menuConnection, Me.menuSetting, Me.menuSetup, Me.menuSensors, Me.menuTest, Me.menuSystem})
        Me.MenuStrip1.Dock = DockStyle.None
        Me.MenuStrip1.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.MenuStrip1.Location = New Point(10, 30)
        Me.MenuStrip1.Size = New Size(200, 170)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.menuConnection.Text = "Connection"
        Me.menuSetting.Text = "Settings"
        Me.menuSetup.Text = "Setup"
        Me.menuSensors.Text = "Sensors"
        Me.menuTest.Text = "Test"
        Me.menuSystem.Text = "System"
        'panConnection
        Me.panConnection.Location = New Point(228, 27)
        Me.panConnection.Size = New Size(560, 405)
        Me.panConnection.Controls.AddRange(New Control() {Me.Label3, Me.cmbCOM, Me.Label5, Me.cmbBaud, Me.cmdConnect, Me.cmdDisconnect, Me.Label6, Me.txtConInfo, Me.labVersionsCheckSC, Me.labVersionsCheckFW})
        Me.Label3.Location = New Point(10, 14)
        Me.Label3.AutoSize = True
        Me.Label3.Text = "Port:"
        Me.cmbCOM.Location = New Point(120, 10)
        Me.cmbCOM.Size = New Size(160, 24)
        Me.Label5.Location = New Point(10, 48)
        Me.Label5.AutoSize = True
        Me.Label5.Text = "Baud rate:"
        Me.cmbBaud.Location = New Point(120, 44)
        Me.cmbBaud.Size = New Size(160, 24)
        Me.cmbBaud.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200"})
        Me.cmdConnect.Location = New Point(300, 10)
        Me.cmdConnect.Size = New Size(110, 28)
        Me.cmdConnect.Text = "Connect"
        Me.cmdDisconnect.Location = New Point(300, 44)
        Me.cmdDisconnect.Size = New Size(110, 28)
        Me.cmdDisconnect.Text = "Disconnect"
        Me.Label6.Location = New Point(10, 90)
        Me.Label6.AutoSize = True
        Me.Label6.Text = "Device version:"
        Me.txtConInfo.Location = New Point(120, 86)
        Me.txtConInfo.Size = New Size(290, 24)
        Me.txtConInfo.ReadOnly = True
        Me.labVersionsCheckSC.Location = New Point(10, 130)
        Me.labVersionsCheckSC.AutoSize = True
        Me.labVersionsCheckSC.AutoSize = True
        Me.labVersionsCheckFW.Location = New Point(10, 155)
        Me.labVersionsCheckFW.AutoSize = True
        Me.labVersionsCheckFW.AutoSize = True
        'panSettings
        Me.panSettings.Location = New Point(228, 27)
        Me.panSettings.Size = New Size(560, 405)
        Me.panSettings.Controls.AddRange(New Control() {Me.Label10, Me.cmbPrintSpeed, Me.Label11, Me.cmbPrintDensity, Me.Label12, Me.cmbTransportSpeed, Me.Label13, Me.numPrintPosition, Me.panEjectDirection, Me.Panel6, Me.panTransparent, Me.chkTKoff, Me.chkSkip, Me.chkStpCtr, Me.cmdDefSettings})
        Me.Label10.Location = New Point(10, 14)
        Me.Label10.AutoSize = True
        Me.Label10.Text = "Print speed:"
        Me.cmbPrintSpeed.Location = New Point(160, 10)
        Me.cmbPrintSpeed.Size = New Size(80, 24)
        Me.cmbPrintSpeed.Items.AddRange(New Object() {"25", "50", "75", "100"})
        Me.Label11.Location = New Point(10, 44)
        Me.Label11.AutoSize = True
        Me.Label11.Text = "Print density:"
        Me.cmbPrintDensity.Location = New Point(160, 40)
        Me.cmbPrintDensity.Size = New Size(80, 24)
        Me.cmbPrintDensity.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.Label12.Location = New Point(10, 74)
        Me.Label12.AutoSize = True
        Me.Label12.Text = "Transport speed:"
        Me.cmbTransportSpeed.Location = New Point(160, 70)
        Me.cmbTransportSpeed.Size = New Size(80, 24)
        Me.cmbTransportSpeed.Items.AddRange(New Object() {"25", "50", "75", "100"})
        Me.Label13.Location = New Point(10, 104)
        Me.Label13.AutoSize = True
        Me.Label13.Text = "Print position:"
        Me.numPrintPosition.Location = New Point(160, 100)
        Me.numPrintPosition.Size = New Size(80, 24)
        Me.numPrintPosition.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numPrintPosition.Minimum = New Decimal(New Integer() {99, 0, 0, -2147483648})
        Me.panEjectDirection.Location = New Point(5, 130)
        Me.panEjectDirection.Size = New Size(400, 30)
        Me.panEjectDirection.Controls.AddRange(New Control() {Me.Label20, Me.radEjectDirFrontside, Me.radEjectDirBackside})
        Me.Label20.Location = New Point(5, 6)
        Me.Label20.AutoSize = True
        Me.Label20.Text = "Eject direction:"
        Me.radEjectDirFrontside.Location = New Point(155, 4)
        Me.radEjectDirFrontside.AutoSize = True
        Me.radEjectDirFrontside.Text = "Frontside"
        Me.radEjectDirBackside.Location = New Point(265, 4)
        Me.radEjectDirBackside.AutoSize = True
        Me.radEjectDirBackside.Text = "Backside"
        Me.Panel6.Location = New Point(5, 162)
        Me.Panel6.Size = New Size(400, 30)
        Me.Panel6.Controls.AddRange(New Control() {Me.Label21, Me.radPrintKeyNo, Me.radPrintKeyYes})
        Me.Label21.Location = New Point(5, 6)
        Me.Label21.AutoSize = True
        Me.Label21.Text = "Print key:"
        Me.radPrintKeyNo.Location = New Point(155, 4)
        Me.radPrintKeyNo.AutoSize = True
        Me.radPrintKeyNo.Text = "no"
        Me.radPrintKeyYes.Location = New Point(265, 4)
        Me.radPrintKeyYes.AutoSize = True
        Me.radPrintKeyYes.Text = "yes"
        Me.panTransparent.Location = New Point(5, 194)
        Me.panTransparent.Size = New Size(400, 30)
        Me.panTransparent.Controls.AddRange(New Control() {Me.Label46, Me.radTransparentNo, Me.radTransparentYes})
        Me.Label46.Location = New Point(5, 6)
        Me.Label46.AutoSize = True
        Me.Label46.Text = "Transparent:"
        Me.radTransparentNo.Location = New Point(155, 4)
        Me.radTransparentNo.AutoSize = True
        Me.radTransparentNo.Text = "no"
        Me.radTransparentYes.Location = New Point(265, 4)
        Me.radTransparentYes.AutoSize = True
        Me.radTransparentYes.Text = "yes"
        Me.chkTKoff.Location = New Point(10, 232)
        Me.chkTKoff.AutoSize = True
        Me.chkTKoff.Text = "TK off"
        Me.chkSkip.Location = New Point(10, 258)
        Me.chkSkip.AutoSize = True
        Me.chkSkip.Text = "Skip"
        Me.chkStpCtr.Location = New Point(10, 284)
        Me.chkStpCtr.AutoSize = True
        Me.chkStpCtr.Text = "Stop counter"
        Me.cmdDefSettings.Location = New Point(10, 320)
        Me.cmdDefSettings.Size = New Size(110, 28)
        Me.cmdDefSettings.Text = "Defaults"
        'panSetup
        Me.panSetup.Location = New Point(228, 27)
        Me.panSetup.Size = New Size(560, 405)
        Me.panSetup.Controls.AddRange(New Control() {Me.Label23, Me.numTofPosition, Me.cmdDefTofPosition, Me.Label25, Me.numEndPosition, Me.cmdDefEndPosition, Me.Label27, Me.numUrefStepperFP, Me.cmdDefUrefStepperFP, Me.Label28, Me.numUrefStepperHP, Me.cmdDefUrefStepperHP, Me.Label29, Me.numUrefAufwickler, Me.cmdDefUrefAufwickler, Me.cmdSpeichernSetup})
        Me.Label23.Location = New Point(10, 14)
        Me.Label23.AutoSize = True
        Me.Label23.Text = "TOF position:"
        Me.numTofPosition.Location = New Point(170, 10)
        Me.numTofPosition.Size = New Size(80, 24)
        Me.numTofPosition.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.cmdDefTofPosition.Location = New Point(270, 8)
        Me.cmdDefTofPosition.Size = New Size(80, 26)
        Me.cmdDefTofPosition.Text = "Default"
        Me.Label25.Location = New Point(10, 48)
        Me.Label25.AutoSize = True
        Me.Label25.Text = "End position:"
        Me.numEndPosition.Location = New Point(170, 44)
        Me.numEndPosition.Size = New Size(80, 24)
        Me.numEndPosition.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.cmdDefEndPosition.Location = New Point(270, 42)
        Me.cmdDefEndPosition.Size = New Size(80, 26)
        Me.cmdDefEndPosition.Text = "Default"
        Me.Label27.Location = New Point(10, 82)
        Me.Label27.AutoSize = True
        Me.Label27.Text = "U(Ref) stepper FP:"
        Me.numUrefStepperFP.Location = New Point(170, 78)
        Me.numUrefStepperFP.Size = New Size(80, 24)
        Me.numUrefStepperFP.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.cmdDefUrefStepperFP.Location = New Point(270, 76)
        Me.cmdDefUrefStepperFP.Size = New Size(80, 26)
        Me.cmdDefUrefStepperFP.Text = "Default"
        Me.Label28.Location = New Point(10, 116)
        Me.Label28.AutoSize = True
        Me.Label28.Text = "U(Ref) stepper HP:"
        Me.numUrefStepperHP.Location = New Point(170, 112)
        Me.numUrefStepperHP.Size = New Size(80, 24)
        Me.numUrefStepperHP.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.cmdDefUrefStepperHP.Location = New Point(270, 110)
        Me.cmdDefUrefStepperHP.Size = New Size(80, 26)
        Me.cmdDefUrefStepperHP.Text = "Default"
        Me.Label29.Location = New Point(10, 150)
        Me.Label29.AutoSize = True
        Me.Label29.Text = "U(Ref) DC-forward:"
        Me.numUrefAufwickler.Location = New Point(170, 146)
        Me.numUrefAufwickler.Size = New Size(80, 24)
        Me.numUrefAufwickler.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.cmdDefUrefAufwickler.Location = New Point(270, 144)
        Me.cmdDefUrefAufwickler.Size = New Size(80, 26)
        Me.cmdDefUrefAufwickler.Text = "Default"
        Me.cmdSpeichernSetup.Location = New Point(10, 190)
        Me.cmdSpeichernSetup.Size = New Size(110, 28)
        Me.cmdSpeichernSetup.Text = "Speichern"
        'panSensors
        Me.panSensors.Location = New Point(228, 27)
        Me.panSensors.Size = New Size(560, 405)
        Me.panSensors.Controls.AddRange(New Control() {Me.Label37, Me.Label38, Me.numUrefTSensor1, Me.Label39, Me.txtRSensor1, Me.cmdGoCardInput, Me.Label40, Me.Label41, Me.numUrefTSensor2, Me.Label42, Me.txtRSensor2, Me.cmdGoCardSynchr, Me.Label47, Me.Panel16, Me.Panel14, Me.Panel13, Me.Panel12, Me.Panel11, Me.cmdSpeichernSensors})
        Me.Label37.Location = New Point(10, 10)
        Me.Label37.AutoSize = True
        Me.Label37.Text = "Sensor card input"
        Me.Label38.Location = New Point(10, 38)
        Me.Label38.AutoSize = True
        Me.Label38.Text = "Threshold:"
        Me.numUrefTSensor1.Location = New Point(110, 34)
        Me.numUrefTSensor1.Size = New Size(80, 24)
        Me.numUrefTSensor1.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.Label39.Location = New Point(200, 38)
        Me.Label39.AutoSize = True
        Me.Label39.Text = "Reading:"
        Me.txtRSensor1.Location = New Point(270, 34)
        Me.txtRSensor1.Size = New Size(70, 24)
        Me.txtRSensor1.ReadOnly = True
        Me.cmdGoCardInput.Location = New Point(350, 32)
        Me.cmdGoCardInput.Size = New Size(140, 28)
        Me.cmdGoCardInput.Text = "Go card input"
        Me.Label40.Location = New Point(10, 74)
        Me.Label40.AutoSize = True
        Me.Label40.Text = "Sensor card synchr"
        Me.Label41.Location = New Point(10, 102)
        Me.Label41.AutoSize = True
        Me.Label41.Text = "Threshold:"
        Me.numUrefTSensor2.Location = New Point(110, 98)
        Me.numUrefTSensor2.Size = New Size(80, 24)
        Me.numUrefTSensor2.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.Label42.Location = New Point(200, 102)
        Me.Label42.AutoSize = True
        Me.Label42.Text = "Reading:"
        Me.txtRSensor2.Location = New Point(270, 98)
        Me.txtRSensor2.Size = New Size(70, 24)
        Me.txtRSensor2.ReadOnly = True
        Me.cmdGoCardSynchr.Location = New Point(350, 96)
        Me.cmdGoCardSynchr.Size = New Size(140, 28)
        Me.cmdGoCardSynchr.Text = "Go card synchr"
        Me.Label47.Location = New Point(10, 140)
        Me.Label47.AutoSize = True
        Me.Label47.Text = "Sensor states:"
        Me.Panel16.Location = New Point(10, 162)
        Me.Panel16.Size = New Size(100, 26)
        Me.Panel16.Controls.AddRange(New Control() {Me.RadioButton1})
        Me.RadioButton1.Location = New Point(2, 2)
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Text = "Sensor 1"
        Me.RadioButton1.AutoCheck = False
        Me.Panel14.Location = New Point(110, 162)
        Me.Panel14.Size = New Size(100, 26)
        Me.Panel14.Controls.AddRange(New Control() {Me.RadioButton2})
        Me.RadioButton2.Location = New Point(2, 2)
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Text = "Sensor 2"
        Me.RadioButton2.AutoCheck = False
        Me.Panel13.Location = New Point(210, 162)
        Me.Panel13.Size = New Size(100, 26)
        Me.Panel13.Controls.AddRange(New Control() {Me.RadioButton3})
        Me.RadioButton3.Location = New Point(2, 2)
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Text = "Sensor 3"
        Me.RadioButton3.AutoCheck = False
        Me.Panel12.Location = New Point(310, 162)
        Me.Panel12.Size = New Size(100, 26)
        Me.Panel12.Controls.AddRange(New Control() {Me.RadioButton4})
        Me.RadioButton4.Location = New Point(2, 2)
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Text = "Sensor 4"
        Me.RadioButton4.AutoCheck = False
        Me.Panel11.Location = New Point(410, 162)
        Me.Panel11.Size = New Size(100, 26)
        Me.Panel11.Controls.AddRange(New Control() {Me.RadioButton5})
        Me.RadioButton5.Location = New Point(2, 2)
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Text = "Sensor 5"
        Me.RadioButton5.AutoCheck = False
        Me.cmdSpeichernSensors.Location = New Point(10, 200)
        Me.cmdSpeichernSensors.Size = New Size(110, 28)
        Me.cmdSpeichernSensors.Text = "Speichern"
        Me.cmdSpeichernSensors.Enabled = False
        'panTest
        Me.panTest.Location = New Point(228, 27)
        Me.panTest.Size = New Size(560, 405)
        Me.panTest.Controls.AddRange(New Control() {Me.Label70, Me.Panel27, Me.Panel26, Me.Panel25, Me.Panel24, Me.Panel23, Me.Label67, Me.cmdTestFeeder, Me.cmdTestTransportgeschwindigkeit, Me.cmdTestDruckgeschwindigkeit, Me.cmdTestFolientransport, Me.Label66, Me.cmdDruckwalzeOpen, Me.cmdDruckwalzeClose, Me.cmdDruckwalze})
        Me.Label70.Location = New Point(10, 10)
        Me.Label70.AutoSize = True
        Me.Label70.Text = "Sensor states:"
        Me.Panel27.Location = New Point(10, 32)
        Me.Panel27.Size = New Size(100, 26)
        Me.Panel27.Controls.AddRange(New Control() {Me.RadioButton11})
        Me.RadioButton11.Location = New Point(2, 2)
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Text = "Sensor 1"
        Me.RadioButton11.AutoCheck = False
        Me.Panel26.Location = New Point(110, 32)
        Me.Panel26.Size = New Size(100, 26)
        Me.Panel26.Controls.AddRange(New Control() {Me.RadioButton12})
        Me.RadioButton12.Location = New Point(2, 2)
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Text = "Sensor 2"
        Me.RadioButton12.AutoCheck = False
        Me.Panel25.Location = New Point(210, 32)
        Me.Panel25.Size = New Size(100, 26)
        Me.Panel25.Controls.AddRange(New Control() {Me.RadioButton13})
        Me.RadioButton13.Location = New Point(2, 2)
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Text = "Sensor 3"
        Me.RadioButton13.AutoCheck = False
        Me.Panel24.Location = New Point(310, 32)
        Me.Panel24.Size = New Size(100, 26)
        Me.Panel24.Controls.AddRange(New Control() {Me.RadioButton14})
        Me.RadioButton14.Location = New Point(2, 2)
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Text = "Sensor 4"
        Me.RadioButton14.AutoCheck = False
        Me.Panel23.Location = New Point(410, 32)
        Me.Panel23.Size = New Size(100, 26)
        Me.Panel23.Controls.AddRange(New Control() {Me.RadioButton15})
        Me.RadioButton15.Location = New Point(2, 2)
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Text = "Sensor 5"
        Me.RadioButton15.AutoCheck = False
        Me.Label67.Location = New Point(10, 72)
        Me.Label67.AutoSize = True
        Me.Label67.Text = "Motors (run while held):"
        Me.cmdTestFeeder.Location = New Point(10, 94)
        Me.cmdTestFeeder.Size = New Size(130, 28)
        Me.cmdTestFeeder.Text = "Feeder"
        Me.cmdTestTransportgeschwindigkeit.Location = New Point(145, 94)
        Me.cmdTestTransportgeschwindigkeit.Size = New Size(130, 28)
        Me.cmdTestTransportgeschwindigkeit.Text = "Transport speed"
        Me.cmdTestDruckgeschwindigkeit.Location = New Point(280, 94)
        Me.cmdTestDruckgeschwindigkeit.Size = New Size(130, 28)
        Me.cmdTestDruckgeschwindigkeit.Text = "Print speed"
        Me.cmdTestFolientransport.Location = New Point(415, 94)
        Me.cmdTestFolientransport.Size = New Size(130, 28)
        Me.cmdTestFolientransport.Text = "Foil transport"
        Me.Label66.Location = New Point(10, 136)
        Me.Label66.AutoSize = True
        Me.Label66.Text = "Print roller:"
        Me.cmdDruckwalzeOpen.Location = New Point(10, 158)
        Me.cmdDruckwalzeOpen.Size = New Size(130, 28)
        Me.cmdDruckwalzeOpen.Text = "Open"
        Me.cmdDruckwalzeClose.Location = New Point(145, 158)
        Me.cmdDruckwalzeClose.Size = New Size(130, 28)
        Me.cmdDruckwalzeClose.Text = "Close"
        Me.cmdDruckwalze.Location = New Point(280, 158)
        Me.cmdDruckwalze.Size = New Size(130, 28)
        Me.cmdDruckwalze.Text = "Toggle"
        'panSystem
        Me.panSystem.Location = New Point(228, 27)
        Me.panSystem.Size = New Size(560, 405)
        Me.panSystem.Controls.AddRange(New Control() {Me.Label48, Me.txtTypeBoard, Me.Label51, Me.txtTypeDevice, Me.Label59, Me.txtCtrPrint, Me.chkSetup, Me.cmdClearSetup, Me.chkMakro, Me.cmdClearMacro, Me.cmdClearEEPROM, Me.chkTagLesen, Me.Label22, Me.txtAdrRDK1, Me.Label56, Me.numTagKennung, Me.Label64, Me.cmbFehlertoleranz, Me.cmdInit})
        Me.Label48.Location = New Point(10, 14)
        Me.Label48.AutoSize = True
        Me.Label48.Text = "Nameplate board:"
        Me.txtTypeBoard.Location = New Point(170, 10)
        Me.txtTypeBoard.Size = New Size(200, 24)
        Me.txtTypeBoard.ReadOnly = True
        Me.Label51.Location = New Point(10, 44)
        Me.Label51.AutoSize = True
        Me.Label51.Text = "Nameplate device:"
        Me.txtTypeDevice.Location = New Point(170, 40)
        Me.txtTypeDevice.Size = New Size(200, 24)
        Me.txtTypeDevice.ReadOnly = True
        Me.Label59.Location = New Point(10, 74)
        Me.Label59.AutoSize = True
        Me.Label59.Text = "Print counter:"
        Me.txtCtrPrint.Location = New Point(170, 70)
        Me.txtCtrPrint.Size = New Size(200, 24)
        Me.txtCtrPrint.ReadOnly = True
        Me.chkSetup.Location = New Point(10, 104)
        Me.chkSetup.AutoSize = True
        Me.chkSetup.Text = "Setup stored"
        Me.chkSetup.AutoCheck = False
        Me.cmdClearSetup.Location = New Point(170, 100)
        Me.cmdClearSetup.Size = New Size(130, 28)
        Me.cmdClearSetup.Text = "Clear setup"
        Me.chkMakro.Location = New Point(10, 136)
        Me.chkMakro.AutoSize = True
        Me.chkMakro.Text = "Macro stored"
        Me.chkMakro.AutoCheck = False
        Me.cmdClearMacro.Location = New Point(170, 132)
        Me.cmdClearMacro.Size = New Size(130, 28)
        Me.cmdClearMacro.Text = "Clear macro"
        Me.cmdClearEEPROM.Location = New Point(310, 100)
        Me.cmdClearEEPROM.Size = New Size(130, 28)
        Me.cmdClearEEPROM.Text = "Clear EEPROM"
        Me.chkTagLesen.Location = New Point(10, 176)
        Me.chkTagLesen.AutoSize = True
        Me.chkTagLesen.Text = "RDK1 module on"
        Me.Label22.Location = New Point(10, 206)
        Me.Label22.AutoSize = True
        Me.Label22.Text = "RDK1 address:"
        Me.txtAdrRDK1.Location = New Point(170, 202)
        Me.txtAdrRDK1.Size = New Size(80, 24)
        Me.txtAdrRDK1.ReadOnly = True
        Me.Label56.Location = New Point(10, 236)
        Me.Label56.AutoSize = True
        Me.Label56.Text = "Tag identification:"
        Me.numTagKennung.Location = New Point(170, 232)
        Me.numTagKennung.Size = New Size(80, 24)
        Me.numTagKennung.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.Label64.Location = New Point(10, 266)
        Me.Label64.AutoSize = True
        Me.Label64.Text = "Tag fault tolerance:"
        Me.cmbFehlertoleranz.Location = New Point(170, 262)
        Me.cmbFehlertoleranz.Size = New Size(80, 24)
        Me.cmbFehlertoleranz.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.cmdInit.Location = New Point(270, 246)
        Me.cmdInit.Size = New Size(80, 28)
        Me.cmdInit.Text = "Init"
        'panDisplay
        Me.panDisplay.Location = New Point(228, 436)
        Me.panDisplay.Size = New Size(560, 130)
        Me.panDisplay.BorderStyle = BorderStyle.FixedSingle
        Me.panDisplay.Controls.AddRange(New Control() {Me.panDisplayStandard, Me.panDisplayF1, Me.cmdDisplayRefresh, Me.cmdDisplayRefreshLive, Me.cmdDisplayFF, Me.cmdDisplayDC, Me.cmdDisplayF1, Me.cmdDisplayClear})
        Me.panDisplayStandard.Location = New Point(3, 3)
        Me.panDisplayStandard.Size = New Size(440, 120)
        Me.panDisplayStandard.Controls.AddRange(New Control() {Me.labDisplayLine1, Me.labDisplayStatus})
        Me.labDisplayLine1.Location = New Point(5, 10)
        Me.labDisplayLine1.Size = New Size(430, 24)
        Me.labDisplayLine1.Font = New Font("Courier New", 9.75!)
        Me.labDisplayStatus.Location = New Point(5, 50)
        Me.labDisplayStatus.Size = New Size(430, 60)
        Me.labDisplayStatus.Font = New Font("Courier New", 9.75!)
        Me.panDisplayF1.Location = New Point(3, 3)
        Me.panDisplayF1.Size = New Size(440, 120)
        Me.panDisplayF1.Controls.AddRange(New Control() {Me.Label126, Me.labDisplayTypeDevice, Me.Label127, Me.labDisplayCtrPrint, Me.Label130, Me.labDisplayTagKennungIst, Me.labDisplayTagKennungSoll, Me.Label52, Me.labDisplayTagInfo})
        Me.Label126.Location = New Point(5, 8)
        Me.Label126.AutoSize = True
        Me.Label126.Text = "Type:"
        Me.labDisplayTypeDevice.Location = New Point(100, 8)
        Me.labDisplayTypeDevice.Size = New Size(330, 20)
        Me.labDisplayTypeDevice.Font = New Font("Courier New", 9.75!)
        Me.Label127.Location = New Point(5, 34)
        Me.Label127.AutoSize = True
        Me.Label127.Text = "Counter:"
        Me.labDisplayCtrPrint.Location = New Point(100, 34)
        Me.labDisplayCtrPrint.Size = New Size(330, 20)
        Me.labDisplayCtrPrint.Font = New Font("Courier New", 9.75!)
        Me.Label130.Location = New Point(5, 60)
        Me.Label130.AutoSize = True
        Me.Label130.Text = "Tag id:"
        Me.labDisplayTagKennungIst.Location = New Point(100, 60)
        Me.labDisplayTagKennungIst.Size = New Size(60, 20)
        Me.labDisplayTagKennungIst.Font = New Font("Courier New", 9.75!)
        Me.labDisplayTagKennungSoll.Location = New Point(165, 60)
        Me.labDisplayTagKennungSoll.Size = New Size(80, 20)
        Me.labDisplayTagKennungSoll.Font = New Font("Courier New", 9.75!)
        Me.Label52.Location = New Point(5, 86)
        Me.Label52.AutoSize = True
        Me.Label52.Text = "Tag info:"
        Me.labDisplayTagInfo.Location = New Point(100, 86)
        Me.labDisplayTagInfo.Size = New Size(330, 20)
        Me.labDisplayTagInfo.Font = New Font("Courier New", 9.75!)
        Me.cmdDisplayRefresh.Location = New Point(450, 3)
        Me.cmdDisplayRefresh.Size = New Size(50, 28)
        Me.cmdDisplayRefresh.Text = "Ref."
        Me.cmdDisplayRefreshLive.Location = New Point(503, 3)
        Me.cmdDisplayRefreshLive.Size = New Size(50, 28)
        Me.cmdDisplayRefreshLive.Text = "Live"
        Me.cmdDisplayFF.Location = New Point(450, 35)
        Me.cmdDisplayFF.Size = New Size(50, 28)
        Me.cmdDisplayFF.Text = "FF"
        Me.cmdDisplayDC.Location = New Point(503, 35)
        Me.cmdDisplayDC.Size = New Size(50, 28)
        Me.cmdDisplayDC.Text = "DC"
        Me.cmdDisplayF1.Location = New Point(450, 67)
        Me.cmdDisplayF1.Size = New Size(50, 28)
        Me.cmdDisplayF1.Text = "F1"
        Me.cmdDisplayClear.Location = New Point(503, 67)
        Me.cmdDisplayClear.Size = New Size(50, 28)
        Me.cmdDisplayClear.Text = "Clear"
        Me.cmdRefresh.Location = New Point(10, 210)
        Me.cmdRefresh.Size = New Size(200, 28)
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdReset.Location = New Point(10, 244)
        Me.cmdReset.Size = New Size(200, 28)
        Me.cmdReset.Text = "Reset device"
        Me.cmdExit.Location = New Point(10, 278)
        Me.cmdExit.Size = New Size(200, 28)
        Me.cmdExit.Text = "Exit"
        Me.labMessage.Location = New Point(10, 320)
        Me.labMessage.Size = New Size(210, 80)
        '
        'Form1
        '
        Me.ClientSize = New Size(800, 575)
        Me.Controls.AddRange(New Control() {Me.MenuStrip1, Me.MenuStrip2, Me.panConnection, Me.panSettings, Me.panSetup, Me.panSensors, Me.panTest, Me.panSystem, Me.panDisplay, Me.cmdRefresh, Me.cmdReset, Me.cmdExit, Me.labMessage})
        Me.MainMenuStrip = Me.MenuStrip2
        Me.Name = "Form1"
        Me.Text = "ShieldControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
