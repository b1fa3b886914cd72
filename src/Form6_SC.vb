Imports System.IO

''' <summary>
''' ShieldControl update window: the program's revision history and its newest version from the
''' update server.
''' </summary>
Public Class Form6_SC

    Const S_SERVER As String = "ftp://updates.example/winControl/ShieldControl/"

    ''' <summary>
    ''' The running program's file name with its version, 19 characters, e.g. "ShieldControl_V1.00".
    ''' </summary>
    Public ReadOnly Property sActFilename As String
        Get
            ' Minor is padded to two digits, so version 1.5 gives "_V1.05". The name is 19
            ' characters only with a 13-character assembly name and a one-digit major number, and
            ' Form6_Load compares exactly 19 characters.
            With My.Application.Info
                Return .AssemblyName & "_V" & .Version.Major & "." & .Version.Minor.ToString("00")
            End With
        End Get
    End Property

    Dim sNewFilename As String

    Private Function Client() As System.Net.WebClient
        ' Each call builds a new WebClient with the FTP credentials from the settings, so every
        ' server access below uses its own client.
        Client = New System.Net.WebClient()
        Client.Credentials = New System.Net.NetworkCredential(My.Settings.FtpUser, My.Settings.FtpPassword)
    End Function

    Private Sub Form6_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        labInfo.ForeColor = Color.Black
        labInfo.Text = ""
        labFilename.Text = ""
        cmdDownload.Enabled = False
        Try
            Dim reader_his As New StreamReader(Client().OpenRead(S_SERVER & "Versionen.txt"), System.Text.Encoding.UTF8)
            ' Line feeds become Environment.NewLine so the multi-line text box shows the history
            ' line by line.
            txtVersion.Text = reader_his.ReadToEnd.Replace(vbLf, Environment.NewLine)
            reader_his.Close()

            Dim reader As New StreamReader(Client().OpenRead(S_SERVER & "VersionNew.txt"))
            ' Only the first 19 characters are kept, which drops a trailing line end. Any
            ' difference from sActFilename, older or newer, enables the download.
            sNewFilename = Mid(reader.ReadToEnd, 1, 19)
            reader.Close()
            labFilename.Text = sNewFilename & ".exe"
            If sNewFilename = sActFilename Then
                labInfo.Text = "ShieldControl is up to date"
            Else
                labInfo.ForeColor = Color.Red
                labInfo.Text = "a new ShieldControl version is available"
                cmdDownload.Enabled = True
            End If
        Catch ex As Exception
            ' A failure in either read lands here and leaves the download disabled.
            labInfo.ForeColor = Color.Red
            labInfo.Text = "+++ No access to server +++"
        End Try
        cmdExit.Focus()
    End Sub

    Private Sub cmdDownload_Click(sender As Object, e As EventArgs) Handles cmdDownload.Click
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            Try
                ' The file keeps its server name, e.g. "ShieldControl_V1.05.exe", in the chosen
                ' folder.
                Client().DownloadFile(S_SERVER & sNewFilename & ".exe", FolderBrowserDialog1.SelectedPath & "\" & sNewFilename & ".exe")
                MessageBox.Show("Download successfully", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("+++ No access to server +++", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        cmdExit.Focus()
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

End Class
