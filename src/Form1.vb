<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these designer-created control fields reachable from any code in the same
    ''' assembly. WithEvents lets a method with a Handles clause naming the field receive that
    ''' control's events, and assigning a different control to the field moves the handlers to the
    ''' new instance.
    ''' </summary>
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is Decimal, and assigning a number outside the control's Minimum to
    ''' Maximum range throws ArgumentOutOfRangeException, so code that loads values into these
    ''' controls must keep them inside that range.
    ''' </summary>
    Friend WithEvents numUrefStepperFP As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents numUrefAufwickler As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents numUrefStepperHP As System.Windows.Forms.NumericUpDown
    Friend WithEvents numEndPosition As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents numTofPosition As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Each of these buttons is a WithEvents field, so a Click handler is bound to it through a
    ''' Handles clause that names this exact field; renaming the field breaks that binding.
    ''' </summary>
    Friend WithEvents cmdDefUrefAufwickler As System.Windows.Forms.Button
    Friend WithEvents cmdDefUrefStepperHP As System.Windows.Forms.Button
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents cmdDefUrefStepperFP As System.Windows.Forms.Button
    Friend WithEvents cmdDefEndPosition As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmdDefTofPosition As System.Windows.Forms.Button
    Friend WithEvents panSensors As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents cmdGoCardSynchr As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox.Text is always a String, so any numeric use of the sensor text must be parsed first,
    ''' and parsing can fail on empty or non-numeric input.
    ''' </summary>
    Friend WithEvents txtRSensor2 As System.Windows.Forms.TextBox
    Friend WithEvents numUrefTSensor2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdGoCardInput As System.Windows.Forms.Button
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents numUrefTSensor1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtRSensor1 As System.Windows.Forms.TextBox
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    ''' <summary>
    ''' RadioButton exclusivity is per parent container: buttons in the same Panel uncheck each
    ''' other automatically, while buttons in different containers do not.
    ''' </summary>
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents panSystem As System.Windows.Forms.Panel
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents txtTypeBoard As System.Windows.Forms.TextBox
    Friend WithEvents txtTypeDevice As System.Windows.Forms.TextBox
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents cmdClearMacro As System.Windows.Forms.Button
    Friend WithEvents cmdClearSetup As System.Windows.Forms.Button
    ''' <summary>
    ''' CheckBox.CheckedChanged fires both on user clicks and when Checked is set in code, so
    ''' setting Checked from code also runs its handlers.
    ''' </summary>
    Friend WithEvents chkMakro As System.Windows.Forms.CheckBox
    Friend WithEvents chkStpCtr As System.Windows.Forms.CheckBox
    Friend WithEvents panTransparent As System.Windows.Forms.Panel
    Friend WithEvents radTransparentNo As System.Windows.Forms.RadioButton
    Friend WithEvents radTransparentYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents panDisplay As System.Windows.Forms.Panel
    Friend WithEvents cmdDisplayRefreshLive As System.Windows.Forms.Button
    Friend WithEvents panDisplayStandard As System.Windows.Forms.Panel
    Friend WithEvents labDisplayLine1 As System.Windows.Forms.Label
    Friend WithEvents cmdDisplayRefresh As System.Windows.Forms.Button
    Friend WithEvents panDisplayF1 As System.Windows.Forms.Panel
    Friend WithEvents labDisplayTypeDevice As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents labDisplayTagInfo As System.Windows.Forms.Label
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents labDisplayTagKennungSoll As System.Windows.Forms.Label
    Friend WithEvents labDisplayTagKennungIst As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents labDisplayCtrPrint As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents cmdDisplayClear As System.Windows.Forms.Button
    Friend WithEvents cmdDisplayF1 As System.Windows.Forms.Button
    Friend WithEvents cmdDisplayDC As System.Windows.Forms.Button
    Friend WithEvents cmdDisplayFF As System.Windows.Forms.Button
    Friend WithEvents labDisplayStatus As System.Windows.Forms.Label
    ''' <summary>
    ''' ToolStripMenuItem raises Click when the entry is chosen, and a handler attaches to it the
    ''' same way as to the buttons.
    ''' </summary>
    Friend WithEvents FirmwareUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShieldControlUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParameterUploadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents labVersionsCheckSC As System.Windows.Forms.Label
    Friend WithEvents labVersionsCheckFW As System.Windows.Forms.Label
    Friend WithEvents cmdInit As System.Windows.Forms.Button
    Friend WithEvents numTagKennung As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' ShowDialog returns a DialogResult, and SelectedPath holds the user's choice only when that
    ''' result is OK.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog

    'hier kein Code --> forms-unabhängiger Code in Modulen
    Public boPasswordAdmin As Boolean
    ''' <summary>
    ''' Public Boolean fields start as False and can be read or changed by any code holding a
    ''' reference to this form.
    ''' </summary>
    Public boPasswordService As Boolean
    Public boConnected As Boolean
    Public _SHIELD_VERSION As Boolean
    ''' <summary>
    ''' This field is declared as the base Array type, so its elements come back as Object and need
    ''' a cast or late binding, and it stays Nothing until something is assigned to it.
    ''' </summary>
    Dim myPort As Array
    ''' <summary>
    ''' Dim at class level declares Private instance fields, and each Boolean starts False for every
    ''' new form instance.
    ''' </summary>
    Dim boError As Boolean
    Dim boTasteRefresh As Boolean
    Dim noEvent As Boolean
    Dim boF1 As Boolean
    Dim sMenuPosition As String
    ''' <summary>
    ''' These String fields start as Nothing rather than as text, so checks should use
    ''' String.IsNullOrEmpty instead of comparing against a literal.
    ''' </summary>
    Dim PseudoBuffer As String
    Dim sMessage As String
    'Parameter--> 
    'Druckgeschwindigkeit 50
    Dim sPrintSpeed As String
    'Druckdichte 5
    Dim sPrintDensity As String
    'Transportgeschwindigkeit 75
    Dim sTransportSpeed As String
    'Druckposition 0
    Dim sPrintPosition As String
    'Betriebsart gewuenscht "Normal"
    Dim sOperationMode As String
    'Ausgabe nach "Frontside"
    Dim sEjectDirection As String
    'Printkey "no"
    Dim sPrintKey As String
    ''' <summary>
    ''' These settings are kept as text, so comparing or sending them as numbers requires conversion
    ''' first.
    ''' </summary>
    Dim sTransparent As String
    Dim sTKoff As String
    Dim sSkip As String
    Dim sStpCtr As String
    'Urefs
    Dim sTofPosition As String
    Dim sEndPosition As String
    Dim sUrefStepperFP As String
    Dim sUrefStepperHP As String
    Dim sUrefAufwickler As String
    Dim sUrefSensor1 As String
    ''' <summary>
    ''' These Decimal fields start at 0 and have the same type as NumericUpDown.Value, so values can
    ''' be copied between them and the controls without conversion.
    ''' </summary>
    Dim sUrefTSensor1 As Decimal
    Dim sUrefRSensor1 As Decimal
    Dim sUrefSensor2 As String
    Dim sUrefTSensor2 As Decimal
    Dim sUrefRSensor2 As Decimal
    ''' <summary>
    ''' These status fields are also Strings and are Nothing until assigned, like the other text
    ''' fields.
    ''' </summary>
    Dim sSensorStatus As String
    Dim sStatusTypenschild As String
    Dim sStatusSetup As String
    Dim sStatusMakro As String
    Dim sTagLesen As String

    'Parameter
    Const PRINT_SPEED As Integer = 50
    Const PRINT_DENSITY As Integer = 5
    Const TRANSPORT_SPEED As Integer = 75
    Const PRINT_POSITION As Integer = 0
    ''' <summary>
    ''' The String constants match only when text is compared exactly, because the = operator on
    ''' Strings is case-sensitive under the default Option Compare Binary.
    ''' </summary>
    Const OPERATION_MODE As String = "Normal"
    Const EJECT_DIRECTION As String = "Frontside"
    Const PRINT_KEY As String = "no"
    ''' <summary>
    ''' TOF_POSITION and END_POSITION both hold 240 but are separate constants, so changing one
    ''' leaves the other unchanged.
    ''' </summary>
    Const TOF_POSITION As Integer = 240
    Const END_POSITION As Integer = 240
    ''' <summary>
    ''' These Integer constants must be converted with ToString or Decimal before they can be put
    ''' into the String fields or into NumericUpDown.Value.
    ''' </summary>
    Const T_STEPPER_FP As Integer = 2500
    Const T_STEPPER_HP As Integer = 2000
    Const T_AUFWICKLER As Integer = 2500
    Const T_SENSOR1 As Integer = 2500
    Const T_SENSOR2 As Integer = 2500
    ''' <summary>
    ''' These two values are plain Integer constants, and like the others they are visible only
    ''' inside this class.
    ''' </summary>
    Const RFID_FEHLERTOLERANZ As Integer = 1
    Const RFID_TAG_KENNUNG As Integer = 7800

End Class
