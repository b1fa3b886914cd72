''' <summary>
''' Admin password dialog (Extras menu): the service dialog with the admin password, which also
''' unlocks the System page.
''' </summary>
Public Class Form3_PW
    Inherits Form2_PW

    Public Sub New()
        Me.Text = "Admin password"
    End Sub

    Protected Overrides Function Unlock(ByVal sPassword As String) As Boolean
        If sPassword = "" Or sPassword <> My.Settings.PasswordAdmin Then Return False
        Form1.boPasswordAdmin = True
        Return True
    End Function

End Class
