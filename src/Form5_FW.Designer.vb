<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form5_FW
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdDownload = New System.Windows.Forms.Button()
        Me.txtVersion = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.labInfo = New System.Windows.Forms.Label()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.cmdJumpToBL = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.labFilename = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.SuspendLayout
        '
        'cmdDownload
        '
        Me.cmdDownload.Location = New System.Drawing.Point(214, 315)
        Me.cmdDownload.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdDownload.Name = "cmdDownload"
        Me.cmdDownload.Size = New System.Drawing.Size(180, 30)
        Me.cmdDownload.TabIndex = 1
        Me.cmdDownload.Text = "Download firmware"
        Me.cmdDownload.UseVisualStyleBackColor = true
        '
        'txtVersion
        '
        Me.txtVersion.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtVersion.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtVersion.Location = New System.Drawing.Point(9, 63)
        Me.txtVersion.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtVersion.Multiline = true
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.ReadOnly = true
        Me.txtVersion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtVersion.Size = New System.Drawing.Size(712, 230)
        Me.txtVersion.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 38)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 20)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Revision History"
        '
        'labInfo
        '
        Me.labInfo.AutoSize = true
        Me.labInfo.Location = New System.Drawing.Point(296, 28)
        Me.labInfo.Name = "labInfo"
        Me.labInfo.Size = New System.Drawing.Size(35, 20)
        Me.labInfo.TabIndex = 4
        Me.labInfo.Text = "info"
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(658, 315)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(60, 30)
        Me.cmdExit.TabIndex = 5
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = true
        '
        'cmdJumpToBL
        '
        Me.cmdJumpToBL.Location = New System.Drawing.Point(416, 315)
        Me.cmdJumpToBL.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdJumpToBL.Name = "cmdJumpToBL"
        Me.cmdJumpToBL.Size = New System.Drawing.Size(191, 30)
        Me.cmdJumpToBL.TabIndex = 6
        Me.cmdJumpToBL.Text = "Starting firmware update"
        Me.cmdJumpToBL.UseVisualStyleBackColor = true
        '
        'labFilename
        '
        Me.labFilename.AutoSize = true
        Me.labFilename.Font = New System.Drawing.Font("Courier New", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.labFilename.Location = New System.Drawing.Point(22, 320)
        Me.labFilename.Name = "labFilename"
        Me.labFilename.Size = New System.Drawing.Size(80, 17)
        Me.labFilename.TabIndex = 7
        Me.labFilename.Text = "filename"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.Location = New System.Drawing.Point(42, 375)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 20)
        Me.Label2.TabIndex = 77
        Me.Label2.Text = "Status:"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(108, 404)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(594, 10)
        Me.ProgressBar1.TabIndex = 76
        '
        'txtStatus
        '
        Me.txtStatus.BackColor = System.Drawing.SystemColors.Control
        Me.txtStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtStatus.Location = New System.Drawing.Point(108, 372)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = true
        Me.txtStatus.Size = New System.Drawing.Size(594, 26)
        Me.txtStatus.TabIndex = 200
        '
        'Form5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9!, 20!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(730, 433)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.labFilename)
        Me.Controls.Add(Me.cmdJumpToBL)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.labInfo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtVersion)
        Me.Controls.Add(Me.cmdDownload)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "Form5"
        Me.Text = "Firmware update"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents cmdDownload As System.Windows.Forms.Button
    Friend WithEvents txtVersion As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents labInfo As System.Windows.Forms.Label
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdJumpToBL As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents labFilename As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
End Class
