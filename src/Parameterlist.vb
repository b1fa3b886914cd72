' Builds a plain-text test protocol of a device's current parameters and uploads it to an FTP
' server. ParameterUpload drives everything in order: it picks the folder, checks that the server
' can be reached, names and creates the file from the device's reply, writes a header, and then
' calls the section routines. Each section passes escape-prefixed commands to SendCommand and
' writes the replies as padded "label: value" lines. All writing goes through WriteLine, which
' relies on the module-level sPath and sFilename that only ParameterUpload sets, so the section
' routines must not be called before it.
Imports System.IO
Imports System.IO.Ports
Imports System.Net
Imports Microsoft.VisualBasic

Module Parameterlist

    'definitions:
    Dim sFilename As String
    ''' <summary>
    ''' Holds the reply to the "y8b" query. It becomes the protocol's file name, so a reply with
    ''' characters not allowed in a path makes file creation fail with "invalid path".
    ''' </summary>
    Dim sFirmware As String
    Dim sPath As String

    ''' <summary>
    ''' menu function "Parameterlist"
    ''' </summary>
    Public Sub ParameterUpload()
        ' Credentials come from the application settings and are used only for the final upload.
        Dim client As New WebClient()
        client.Credentials = New System.Net.NetworkCredential(My.Settings.FtpUploadUser, My.Settings.FtpUploadPassword)
        Form1.FolderBrowserDialog1.SelectedPath = My.Settings.dynPfad

        ' Cancelling returns before anything is sent to the device. A confirmed folder is stored
        ' in dynPfad straight away, even if later steps fail.
        If Form1.FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            sPath = Form1.FolderBrowserDialog1.SelectedPath
            My.Settings.dynPfad = sPath
        Else
            Exit Sub
        End If

        Try
            ' Only an exception from Ping aborts here. In that case no device command has been
            ' sent and no file has been created.
            My.Computer.Network.Ping("www.device-vendor.example")
        Catch ex As Exception
            MessageBox.Show("+++ No access to server +++", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        sFilename = SendCommand(Chr(27) & "y8b" & vbCr)
        sFirmware = SendCommand(Chr(27) & "!v" & vbCr)

        Dim chIO As String() = {"Unknown device protocol"}
        ' The file's first line depends only on _SHIELD_VERSION. The same flag later decides
        ' whether the file is uploaded.
        If Form1._SHIELD_VERSION Then chIO = {"SHIELD device protocol"}

        Try
            ' Opening without append overwrites an earlier protocol of the same device name, so
            ' each run starts a fresh file. Every later line is appended by WriteLine.
            Using writer As New StreamWriter(sPath & "\" & sFilename & ".txt")
                For Each i As String In chIO
                    writer.WriteLine(i)
                Next
            End Using
        Catch ex As Exception
            MessageBox.Show("invalid path", "info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try

        WriteLine("======================")
        WriteLine("Device:   " & sFilename)
        WriteLine("Firmware: " & sFirmware)
        WriteLine("Date:     " & Now.ToString("dd-MM-yyyy HH:mm"))
        WriteLine("")

        ' The order of these calls is the order of the sections in the file.
        Settings() 'Print speed,..
        Device()    'Eject direction,..
        Setup()
        Sensors()
        System_()

        Try
            My.Computer.Network.Ping("www.device-vendor.example")
            ' A non-SHIELD device still gets its full local file, but the upload is refused.
            If Form1._SHIELD_VERSION Then
                ' The remote file name is built from the same sFilename as the local file.
                client.UploadFile("ftp://device-vendor.example/winControl/ShieldControl/SHIELD/TestProtocol/\" & sFilename & ".txt", sPath & "\" & sFilename & ".txt")
                MessageBox.Show("Test protocol successfully created", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("+++ invalid Device +++", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show("+++ No access to server +++", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' appends a line to the protocol file
    ''' </summary>
    ''' <param name="sNextLine">line to append</param>
    Public Sub WriteLine(sNextLine As String)
        ' The file is opened in append mode and closed again for every single line, so a failure
        ' part-way still leaves all earlier lines on disk.
        Using writer As New StreamWriter(sPath & "\" & sFilename & ".txt", True)
            writer.WriteLine(sNextLine)
        End Using
    End Sub

    ''' <summary>
    ''' settings
    ''' </summary>
    Public Sub Settings()
        WriteLine("Settings:")
        WriteLine("--------")

        ' Each reply is written exactly as returned, with no parsing or checking.
        Dim sback As String = SendCommand(Chr(27) & "j" & Chr(13))
        WriteLine("Print speed: .............. " & sback)

        sback = SendCommand(Chr(27) & "w" & Chr(13))
        WriteLine("Print intensity: .......... " & sback)

        sback = SendCommand(Chr(27) & "h" & Chr(13))
        WriteLine("Transport speed: .......... " & sback)

        sback = SendCommand(Chr(27) & "p" & Chr(13))
        WriteLine("Print position: ........... " & sback)

    End Sub

    ''' <summary>
    ''' device
    ''' </summary>
    Public Sub Device()
        WriteLine("")
        WriteLine("Device:")
        WriteLine("------")

        Dim sback As String = SendCommand(Chr(27) + "k100;" + vbCr)
        ' Only an exact "1" gives "backside". Any other reply, including an empty one, is written
        ' as "frontside".
        If sback = "1" Then
            WriteLine("Eject direction: .......... backside")
        Else
            WriteLine("Eject direction: .......... frontside")
        End If

        'key active?
        sback = SendCommand(Chr(27) + "k001;" + vbCr)
        ' The same rule applies here: anything but "1" counts as "no".
        If sback = "1" Then
            WriteLine("Printing with key: ........ yes")
        Else
            WriteLine("Printing with key: ........ no")
        End If

        'transparente tags?
        sback = SendCommand(Chr(27) + "k200;" + vbCr)
        If sback = "1" Then
            WriteLine("Transparent: .............. yes")
        Else
            WriteLine("Transparent: .............. no")
        End If

    End Sub

    ''' <summary>
    ''' Setup
    ''' </summary>
    Public Sub Setup()
        WriteLine("")
        WriteLine("Setup:")
        WriteLine("-----")

        'tof
        Dim sback As String = SendCommand(Chr(27) & "y91" & Chr(13))
        WriteLine("TOF position: ............. " & sback)

        'end pos
        sback = SendCommand(Chr(27) & "y92" & Chr(13))
        WriteLine("End position: ............. " & sback)

        'U(Ref) Stepper FP, x + 220 mV
        sback = SendCommand(Chr(27) & "y93" & Chr(13))
        WriteLine("U(Ref) Stepper FP: ........ " & sback)

        'U(Ref) Stepper HP, x + 220 mV
        sback = SendCommand(Chr(27) & "y94" & Chr(13))
        WriteLine("U(Ref) Stepper HP: ........ " & sback)

        'U(Ref) DC-forward, x + 220 mV
        sback = SendCommand(Chr(27) & "y95" & Chr(13))
        WriteLine("U(Ref) DC-forward: ........ " & sback)

    End Sub

    ''' <summary>
    ''' sensors
    ''' </summary>
    Public Sub Sensors()
        WriteLine("")
        WriteLine("Sensors:")
        WriteLine("-------")

        'sensor card input
        Dim sback As String = SendCommand(Chr(27) & "yS1" & Chr(13))
        WriteLine("Sensor card input: ........ " & sback)

        'sensor card sync
        sback = SendCommand(Chr(27) & "yS2" & Chr(13))
        WriteLine("Sensor card sync: ......... " & sback)

    End Sub

    ''' <summary>
    ''' System check
    ''' </summary>
    Public Sub System_()
        WriteLine("")
        WriteLine("System:")
        WriteLine("------")

        'setup
        Dim sback As String = SendCommand(Chr(27) & "y8s" & Chr(13))
        ' Only "+" counts as "okay". Any other reply is written as "not available".
        If sback = "+" Then
            WriteLine("Setup: .................... okay")
        Else
            WriteLine("Setup: .................... not available")
        End If

        'macro
        sback = SendCommand(Chr(27) & "y8m" & Chr(13))
        If sback = "+" Then
            WriteLine("Macro: .................... okay")
        Else
            WriteLine("Macro: .................... not available")
        End If

        'nameplate board
        sback = SendCommand(Chr(27) & "y8a" & Chr(13))
        WriteLine("Nameplate board: .......... " & sback)

        'nameplate device
        sback = SendCommand(Chr(27) & "y8b" & Chr(13))
        WriteLine("Nameplate device: ......... " & sback)

        'Counter
        sback = SendCommand(Chr(27) & "y74" & Chr(13))
        WriteLine("Counter: .................. " & sback)

        'RDK-Modul
        sback = SendCommand(Chr(27) & "y5t" & Chr(13))
        ' A reply other than "1" or "0" writes no RDK1 module line at all, so that line is then
        ' missing from the protocol.
        If sback = "1" Then
            WriteLine("RDK1 module: .............. on")
        ElseIf sback = "0" Then
            WriteLine("RDK1 module: .............. off")
        End If

        'RDK-adress
        sback = SendCommand(Chr(27) & "y5a" & Chr(13))
        WriteLine("RDK1 address: ............. " & sback)

        'tag identification?
        sback = SendCommand(Chr(27) & "y52" & Chr(13))
        ' This reply and the tolerance reply below are written verbatim. They close the protocol
        ' before the upload step in ParameterUpload.
        WriteLine("Tag identification: ....... " & sback)

        'tag fault tolerance?
        sback = SendCommand(Chr(27) & "y51" & Chr(13))
        WriteLine("Tag fault tolerance: ...... " & sback)

    End Sub

End Module
