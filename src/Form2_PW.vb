''' <summary>
''' Service password dialog (Extras menu). The right password unlocks the service pages.
''' </summary>
Public Class Form2_PW

    ''' <summary>
    ''' Checks the entered password against the setting and sets Form1's flag when it fits.
    ''' </summary>
    Protected Overridable Function Unlock(ByVal sPassword As String) As Boolean
        If sPassword = "" Or sPassword <> My.Settings.PasswordService Then Return False
        Form1.boPasswordService = True
        Return True
    End Function

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If Unlock(txtPassword.Text) Then
            labMessage.Text = ""
            ' While connected the pages unlock at once, else at the next connect.
            If Form1.boConnected Then Form1.UnlockPasswordMenus()
            Me.Close()
        Else
            labMessage.Text = "+++ wrong password +++"
        End If
        txtPassword.Text = ""
    End Sub

End Class
