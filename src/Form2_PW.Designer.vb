<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2_PW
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
        Me.txtPassword = New TextBox()
        Me.cmdOK = New Button()
        Me.cmdCancel = New Button()
        Me.labMessage = New Label()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New Point(12, 15)
        Me.Label1.Text = "Password:"
        Me.txtPassword.Location = New Point(90, 12)
        Me.txtPassword.Size = New Size(180, 24)
        Me.cmdOK.Location = New Point(90, 48)
        Me.cmdOK.Size = New Size(85, 28)
        Me.cmdOK.Text = "OK"
        Me.cmdCancel.DialogResult = DialogResult.Cancel
        Me.cmdCancel.Location = New Point(185, 48)
        Me.cmdCancel.Size = New Size(85, 28)
        Me.cmdCancel.Text = "Cancel"
        Me.labMessage.AutoSize = True
        Me.labMessage.ForeColor = Color.Red
        Me.labMessage.Location = New Point(12, 86)
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New Size(285, 110)
        Me.Controls.AddRange(New Control() {Me.Label1, Me.txtPassword, Me.cmdOK, Me.cmdCancel, Me.labMessage})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Service password"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents labMessage As System.Windows.Forms.Label
End Class
