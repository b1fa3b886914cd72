Imports System.IO
Imports System.Text     'for encode

Public Class Form5_FW


    ''' <summary>
    ''' Holds the firmware base name that Form5_Load reads from the server's new-version file. Both
    ''' download handlers append ".hex" to it to build the remote URL and the local file. If the
    ''' server read fails, it stays Nothing, which concatenates as an empty string.
    ''' </summary>
    Dim sNewFilename As String


    'V E R S I O N

    Private Sub Form5_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '########################################################

        Form1.Enabled = False
        ' Label
        labInfo.ForeColor = Color.Black
        ' Form1 is disabled just above, so only this window takes input; FormClosing and
        ' cmdExit_Click turn it back on.
        labInfo.Text = ""
        labFilename.Text = ""

        ' The jump-to-bootloader button stays off until the server comparison below finds a
        ' differing version.
        cmdJumpToBL.Enabled = False
        cmdExit.Enabled = True

        ProgressBar1.Visible = False

        ' The device's reply to this escape command is written into Form1's info box and later
        ' compared character for character with the first 16 characters of the server file.
        Form1.txtConInfo.Text = SendCommand(Chr(27) + "!v" + Chr(13), Form1.txtConInfo)                           ' Versionn of SW

        ' Only the shield variant checks the server; otherwise the form opens with empty labels
        ' and no file name.
        If Form1._SHIELD_VERSION Then

            Dim sVersionData As String
            Dim s_server As String = "ftp://firmware.example/winControl/ShieldControl/SHIELD/Versionen.txt"
            Dim s_serverNew As String = "ftp://firmware.example/winControl/ShieldControl/SHIELD/VersionNew.txt"

            Try
                Dim client As System.Net.WebClient = New System.Net.WebClient()
                client.Credentials = New System.Net.NetworkCredential(My.Settings.FtpUser, My.Settings.FtpPassword)
                ' Versions-Historie laden
                Dim reader_his As New StreamReader(client.OpenRead(s_server), System.Text.Encoding.UTF8)
                sVersionData = reader_his.ReadToEnd
                reader_his.Close()
                ' Line feeds become the platform newline so the multi-line text box shows the
                ' history one entry per line.
                txtVersion.Text = sVersionData.Replace(vbLf, Environment.NewLine)


                ' Info new Version laden und Dateinamen extrahieren
                Dim reader As New StreamReader(client.OpenRead(s_serverNew))
                sVersionData = reader.ReadToEnd
                reader.Close()
                ' The new-version file is read by position: characters 1 to 16 are the version
                ' text to compare, and characters 18 to 32 are the file name, with character 17
                ' skipped. For example, a 16-character version, a space and a 15-character name
                ' yield exactly those two fields.
                Dim filecontent As String = Mid(sVersionData, 1, 16)
                sNewFilename = Mid(sVersionData, 18, 15)


                ' Plain string equality, so any difference, including case or trailing whitespace,
                ' counts as a new firmware.
                If filecontent = Form1.txtConInfo.Text Then
                    labInfo.Text = "firmware is up to date"
                    labFilename.Text = sNewFilename + ".hex"
                    cmdExit.Focus()
                Else
                    labInfo.ForeColor = Color.Red
                    labInfo.Text = "a new firmware is available"
                    labFilename.Text = sNewFilename + ".hex"
                    cmdJumpToBL.Enabled = True
                    cmdJumpToBL.Focus()
                End If
            Catch ex As Exception
                ' A failure in either read ends up here, and the buttons stay as set at the top of
                ' Form5_Load.
                MessageBox.Show("+++ No access to server +++", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try


        End If

        '#####################################################################
        cmdExit.Focus()
    End Sub

    Private Sub cmdDownload_Click(sender As Object, e As EventArgs) Handles cmdDownload.Click
        Dim s_server As String = "ftp://firmware.example/"

        Dim Request As System.Net.WebClient = New System.Net.WebClient()
        Request.Credentials = New System.Net.NetworkCredential(My.Settings.FtpUser, My.Settings.FtpPassword)

        txtStatus.ForeColor = Color.Black
        txtStatus.Text = ""
        cmdJumpToBL.Enabled = False
        ' Both action buttons are locked during the blocking download. They are re-enabled
        ' afterwards whether the folder dialog was cancelled, the download failed or it succeeded.
        cmdDownload.Enabled = False

        If Form1._SHIELD_VERSION Then s_server = "ftp://firmware.example/winControl/ShieldControl/SHIELD/"

        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            Try
                ' DownloadFile blocks the UI thread until the file is written, and it overwrites
                ' an existing file of the same name.
                Request.DownloadFile(s_server + sNewFilename + ".hex", FolderBrowserDialog1.SelectedPath + "\" + sNewFilename + ".hex")
                MessageBox.Show("Download successfully", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("+++ No access to server +++", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

        cmdJumpToBL.Enabled = True
        cmdDownload.Enabled = True
        cmdExit.Focus()
    End Sub

    ''' <summary>
    ''' Downloads the new firmware into the user's Downloads folder and, after the user confirms,
    ''' flashes it over Form1's serial port through Programmer.
    ''' </summary>
    Private Sub cmdJumpToBL_Click(sender As Object, e As EventArgs) Handles cmdJumpToBL.Click

        Dim s_server As String = "ftp://firmware.example/"
        Dim Request As System.Net.WebClient = New System.Net.WebClient()
        Request.Credentials = New System.Net.NetworkCredential(My.Settings.FtpUser, My.Settings.FtpPassword)


        Dim sCurrentUser As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Favorites)
        ' The Downloads path is derived from the Favorites path, e.g. "<profile>\Favorites"
        ' becomes "<profile>\Downloads".
        Dim sDownloadFolder As String = sCurrentUser.Replace("Favorites", "Downloads")

        txtStatus.ForeColor = Color.Black
        txtStatus.Text = ""
        cmdJumpToBL.Enabled = False
        cmdDownload.Enabled = False
        ' Exit is locked too, because Programmer calls Application.DoEvents, which would otherwise
        ' let the form be closed mid-flash.
        cmdExit.Enabled = False

        If Form1._SHIELD_VERSION Then s_server = "ftp://firmware.example/winControl/ShieldControl/SHIELD/"
        Try
            Request.DownloadFile(s_server + sNewFilename + ".hex", sDownloadFolder + "\" + sNewFilename + ".hex")

            If MessageBox.Show("        Download successfully!" + vbCrLf + vbCrLf + "        Starting firmware update?" + vbCrLf + vbCrLf + "+++ only with USB-Connection +++", "Info", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = System.Windows.Forms.DialogResult.Yes Then
                labInfo.Text = ""
                ' Programmer returns only after the bootloader reports completion, an error or a
                ' timeout. Exceptions it throws also reach the Catch below, and the buttons are
                ' re-enabled afterwards in every case.
                Programmer(sDownloadFolder + "\" + sNewFilename + ".hex")
            End If
        Catch ex As Exception
            MessageBox.Show("+++ No access to server +++", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


        cmdJumpToBL.Enabled = True
        cmdDownload.Enabled = True
        cmdExit.Enabled = True
        Me.Refresh()
        cmdExit.Focus()
    End Sub


    ''' <summary>
    ''' Downloads a URL to a path without credentials and reports the outcome in a message box.
    ''' </summary>
    Public Sub DownloadFile(ByVal _URL As String, ByVal _SaveAs As String)
        Try
            Dim _WebClient As New System.Net.WebClient()
            _WebClient.DownloadFile(_URL, _SaveAs)
            MessageBox.Show("Download successfully", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("+++ No access to server +++", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Closing by any route, including the title bar, re-enables the main form that Form5_Load
    ''' disabled.
    ''' </summary>
    Private Sub Form5_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Form1.Enabled = True
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Form1.Enabled = True
        Me.Close()
    End Sub


    '############################################################################################

    Const XON As Integer = &H11     'DC1          ' XON start char
    Const XOFF As Integer = &H13    'DC3          ' XOFF stop char

    ''' <summary>
    ''' These are single-byte replies from the bootloader during flashing, and Programmer's loop
    ''' dispatches on them. WaitNextChar also returns TIMEOUT_CHAR itself when a read fails.
    ''' </summary>
    Const LINE_COMPLETE_CHAR As Integer = &H7E   '~' ascii char, line complete
    Const CS_ERROR_CHAR As Integer = &H2D   '-';    // asci char,  checksum error
    Const PAGE_ERROR_CHAR As Integer = &H25 '%';    // ascii char, programming page error
    Const FILE_COMPLETE_CHAR As Integer = &H40  '@';    // ascii char, EOT, end of file reached, file complete, completed message from bootloader
    Const TIMEOUT_CHAR As Integer = &H54 'T';        // ascii char, indicated time out rather than character

    Public Sub Programmer(filename As String)
        Dim wait_for_xon As Boolean = False
        Dim returnstring As String = ""

        returnstring = ""
        txtStatus.ForeColor = Color.Black
        txtStatus.Text = ""

        txtStatus.ForeColor = Color.Black

        txtStatus.Text = "Jump to target bootloader"
        ' The reply to "$" up to "^" is discarded. The following "@&$" exchange must return text
        ' ending at "?", and that text has to start with "V".
        returnstring = SendToBootloader("$", "^")

        returnstring = SendToBootloader("@&$", "?")

        ' "-" is the marker SendToBootloader returns when the read throws, such as on a timeout.
        If returnstring = "-" Then
            txtStatus.ForeColor = Color.Red
            txtStatus.Text = "No response from target bootloader"
            Exit Sub
        End If

        'Read and display version string
        If returnstring(0) <> "V" Then
            txtStatus.ForeColor = Color.Red
            txtStatus.Text = " Version number is missing"
            Exit Sub
        End If

        ' ReadTo leaves out the "?" delimiter, so only the version text becomes the window title.
        Me.Text = "AVR Bootloader " + returnstring

        Dim array() As String = File.ReadAllLines(filename)
        ' nNumLines is the last valid line index. Maximum is set only for files over 200 lines:
        ' 301 lines give index 300 and Maximum 250. Smaller files keep whatever Maximum the bar
        ' already has.
        Dim nNumLines As Integer = array.Length - 1
        ProgressBar1.Minimum = 0
        If (nNumLines > 200) Then ProgressBar1.Maximum = nNumLines - 50


        Dim row As Integer = 0     '   Line counter 

        txtStatus.ForeColor = Color.Black
        txtStatus.Text = " Programming FLASH File"
        ProgressBar1.Visible = True
        ' The loop ends only through the error, completion and timeout cases; any other byte is
        ' ignored and the next one is read.
        Do
            Select Case (WaitNextChar())
                ' XON means the bootloader accepts data, so the current line is sent. After an
                ' XOFF, lines are sent again only once a later XON arrives.
                Case XON
                    wait_for_xon = True
                    SendLineToBootloader(array(row))
                Case XOFF
                    wait_for_xon = False
                Case LINE_COMPLETE_CHAR
                    ' "~" acknowledges the current line: advance to the next line and, if still in
                    ' the XON state, send it at once.
                    row = row + 1
                    nNumLines = nNumLines - 1

                    ' This guard keeps Value below Maximum, since setting Value above Maximum
                    ' throws once row passes it.
                    If row < ProgressBar1.Maximum Then '   bei > 200 dann fehler
                        ProgressBar1.Value = row
                    End If
                    ' DoEvents lets the bar and status text repaint inside this otherwise blocking
                    ' loop.
                    Application.DoEvents()


                    If wait_for_xon = True Then
                        SendLineToBootloader(array(row))
                    End If

                Case CS_ERROR_CHAR
                    txtStatus.ForeColor = Color.Red
                    ' row is the zero-based index of the line the bootloader rejected.
                    txtStatus.Text = "Checksum Error at Line " + CStr(row)
                    ProgressBar1.Visible = False
                    Exit Sub
                Case PAGE_ERROR_CHAR
                    txtStatus.ForeColor = Color.Red
                    txtStatus.Text = "Program Page Error"
                    ProgressBar1.Visible = False
                    Exit Sub
                Case FILE_COMPLETE_CHAR
                    ProgressBar1.Visible = False
                    txtStatus.ForeColor = Color.Black
                    txtStatus.Text = "Programming successfully completed "
                    MessageBox.Show("Programming successfully completed!" + vbCrLf + vbCrLf + "Please restart LamiControl Application!", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Application.DoEvents()

                    Exit Sub
                Case TIMEOUT_CHAR
                    txtStatus.ForeColor = Color.Red
                    txtStatus.Text = "Communication Timeout Error"
                    ProgressBar1.Visible = False
                    Exit Sub
            End Select
        Loop

    End Sub


    'This routine writes a command to the serial port and waits for a 
    'reply till the specified character is recived.  

    Public Function SendToBootloader(ByVal Message As String, ByVal ReadToChar As Char) As String
        Dim CommandReturn As String

        ' Discarding input first makes ReadTo see only the reply to this message, not leftover
        ' bytes.
        Form1.SerialPort1.DiscardInBuffer()

        Form1.SerialPort1.Write(Message)

        Try
            ' ReadTo consumes the delimiter but returns only the text before it. It throws when
            ' the port's read timeout elapses, and that case becomes "-".
            CommandReturn = Form1.SerialPort1.ReadTo(ReadToChar)
            Return CommandReturn
        Catch ex As Exception
            CommandReturn = "-"
            Return CommandReturn
        End Try

    End Function


    'This serial command routine sends a line to the bootloader.

    Public Function SendLineToBootloader(ByVal Message As String) As String
        ' Stale input is dropped before each line is written. The returned "0" is ignored by
        ' Programmer.
        Form1.SerialPort1.DiscardInBuffer()

        Form1.SerialPort1.Write(Message)

        Return "0"
    End Function

    'This routine reads the next character from the serial port.
    'On a read error it returns the timeout character.

    Public Function WaitNextChar() As Byte
        Dim ReadByte As Byte

        Try
            ' ReadByte blocks until a byte arrives or the port's ReadTimeout elapses. The
            ' exception becomes TIMEOUT_CHAR, so Programmer stops with a timeout message.
            ReadByte = CByte(Form1.SerialPort1.ReadByte)
            Return ReadByte
        Catch ex As Exception
            Return TIMEOUT_CHAR
        End Try

    End Function

End Class
