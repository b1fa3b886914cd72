Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports ShieldControl
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's own Form1 (its default instance) runs on a thread of its own with a message loop;
''' the tests run their steps there, as the program's events would. Message boxes and other
''' dialogs are answered with OK or Yes, and their texts are kept in Answered.
''' </summary>
Friend Module Program

    Public ReadOnly DevicePort As String = Environment.GetEnvironmentVariable("SHIELD_PORT")
    Public ReadOnly SilentPort As String = Environment.GetEnvironmentVariable("SILENT_PORT")
    Public ReadOnly Answered As New List(Of String)
    Private form As Form1
    ''' <summary>Port, baud rate and port list as the start left them.</summary>
    Public Loaded() As String

    Public ReadOnly Property Main As Form1
        Get
            If form Is Nothing Then Start()
            Return form
        End Get
    End Property

    Private Sub Start()
        Dim ready As New ManualResetEvent(False)
        Dim ui As New Thread(Sub()
                                 ' the saved port and baud rate, read back from the settings file
                                 ShieldControl.My.Settings.dynComPort = DevicePort
                                 ShieldControl.My.Settings.dynBaudrate = "38400"
                                 ShieldControl.My.Settings.Save()
                                 ShieldControl.My.Settings.Reload()
                                 form = ShieldControl.My.MyProject.Forms.Form1
                                 form.Show()
                                 Loaded = {form.cmbCOM.Text, form.cmbBaud.Text, String.Join(" ", form.cmbCOM.Items.Cast(Of String))}
                                 Dim timer As New System.Windows.Forms.Timer With {.Interval = 300}
                                 AddHandler timer.Tick, AddressOf AnswerDialogs
                                 timer.Start()
                                 ready.Set()
                                 Application.Run()
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        ready.WaitOne()
    End Sub

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not dialog.Modal OrElse TypeOf dialog Is Form2_PW Then Continue For
            Dim text As String = dialog.Text
            For Each field In dialog.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If field.FieldType Is GetType(String) Then text &= "|" & CStr(field.GetValue(dialog))
            Next
            SyncLock Answered
                Answered.Add(text)
            End SyncLock
            For Each button In AllControls(dialog).OfType(Of Button)()
                If button.Text.Replace("&", "") = "OK" Or button.Text.Replace("&", "") = "Yes" Then
                    button.PerformClick()
                    Exit For
                End If
            Next
        Next
    End Sub

    Private Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' The program's default form instances (of the thread that asks: run it in Run).
    ''' </summary>
    Friend ReadOnly Property Forms As ShieldControl.My.MyProject.MyForms
        Get
            Return ShieldControl.My.MyProject.Forms
        End Get
    End Property

    Public Sub Run(steps As Action)
        Main.Invoke(steps)
    End Sub

    Public Function Run(Of T)(steps As Func(Of T)) As T
        Return DirectCast(Main.Invoke(steps), T)
    End Function

    ''' <summary>
    ''' Connects as a user would, with the given password rights; an open connection is closed first.
    ''' </summary>
    Public Sub Connect(Optional service As Boolean = True, Optional admin As Boolean = True, Optional port As String = Nothing)
        Run(Sub()
                ' Connect and Disconnect are on the Connection page
                Main.SelectMenu("Connection")
                If Main.SerialPort1.IsOpen Then
                    Main.cmdSpeichernSetup.Enabled = False
                    Main.cmdDisconnect.PerformClick()
                End If
                Main.boPasswordService = service
                Main.boPasswordAdmin = admin
                Main.cmbCOM.Text = If(port, DevicePort)
                Main.cmbBaud.Text = "19200"
                Main.cmdConnect.PerformClick()
            End Sub)
    End Sub

    ''' <summary>
    ''' Opens a page by its menu item; a page already in front is read again by Refresh.
    ''' </summary>
    Public Sub Open(item As ToolStripMenuItem)
        Run(Sub()
                If item.Checked Then Main.cmdRefresh.PerformClick() Else item.PerformClick()
            End Sub)
    End Sub

    ''' <summary>
    ''' A value of the device stand-in's state ("stored KEY" for the EEPROM), waiting up to two
    ''' seconds for the expected one.
    ''' </summary>
    Public Function State(key As String, Optional expected As String = Nothing) As String
        Dim value As String = Nothing
        For i As Integer = 1 To 20
            Try
                value = File.ReadAllLines(Environment.GetEnvironmentVariable("SHIELD_STATE")) _
                    .Where(Function(l) l.StartsWith(key & "=")).Select(Function(l) l.Substring(key.Length + 1)).FirstOrDefault()
            Catch ex As IOException
            End Try
            If value IsNot Nothing And (expected Is Nothing Or value = expected) Then Exit For
            Thread.Sleep(100)
        Next
        Return value
    End Function

    ''' <summary>
    ''' Sends a command through the program's own helper, e.g. to bring the stand-in back to its
    ''' initial values with "!e".
    ''' </summary>
    Public Function Send(command As String) As String
        Return Run(Function() SendCommand(Chr(27) & command & vbCr))
    End Function

End Module
