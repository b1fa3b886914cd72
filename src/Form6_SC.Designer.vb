<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form6_SC
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New Label()
        Me.labInfo = New Label()
        Me.txtVersion = New TextBox()
        Me.labFilename = New Label()
        Me.cmdDownload = New Button()
        Me.cmdExit = New Button()
        Me.FolderBrowserDialog1 = New FolderBrowserDialog()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Font = New Font("Microsoft Sans Serif", 12!, FontStyle.Bold)
        Me.Label1.Location = New Point(5, 38)
        Me.Label1.Text = "Revision History"
        Me.labInfo.AutoSize = True
        Me.labInfo.Location = New Point(296, 28)
        Me.txtVersion.Font = New Font("Courier New", 11.25!)
        Me.txtVersion.Location = New Point(9, 63)
        Me.txtVersion.Multiline = True
        Me.txtVersion.ReadOnly = True
        Me.txtVersion.ScrollBars = ScrollBars.Vertical
        Me.txtVersion.Size = New Size(712, 230)
        Me.labFilename.AutoSize = True
        Me.labFilename.Font = New Font("Courier New", 11.25!, FontStyle.Bold)
        Me.labFilename.Location = New Point(22, 320)
        Me.cmdDownload.Location = New Point(416, 315)
        Me.cmdDownload.Size = New Size(191, 30)
        Me.cmdDownload.Text = "Download ShieldControl"
        Me.cmdExit.Location = New Point(658, 315)
        Me.cmdExit.Size = New Size(60, 30)
        Me.cmdExit.Text = "Exit"
        Me.ClientSize = New Size(730, 360)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.labInfo, Me.txtVersion, Me.labFilename, Me.cmdDownload, Me.cmdExit})
        Me.Font = New Font("Microsoft Sans Serif", 12!)
        Me.Text = "ShieldControl update"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents labInfo As System.Windows.Forms.Label
    Friend WithEvents txtVersion As System.Windows.Forms.TextBox
    Friend WithEvents labFilename As System.Windows.Forms.Label
    Friend WithEvents cmdDownload As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
