Public Class frmUserLogin

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim objUserSecurity As New clsGarsavoRES.clsUserSecurity(), objCommon As New clsGarsavoRES.clsCommon()

        ' The stored password is cipher text, so the typed one is encrypted before the compare. A
        ' refusal has shown its message; the dialog stays open to try again or cancel.
        If objUserSecurity.UserSecurity_ValidateUserCredentials(txtUsername.Text, objCommon.Common_Encrypt(txtPassword.Text), frmUserManager.gsDBPath) <> 0 Then
            ' Position 0 of the group's permissionStr is User Management.
            If objUserSecurity.UserSecurity_ValidateUserPermission(txtUsername.Text, 0, frmUserManager.gsDBPath) Then
                frmUserManager.gbLogin = True
                Me.Close()
            Else
                MessageBox.Show("USER PERMISSIONS: The specified user's group does not have the User Management permission.  " & _
                    "Please contact your system administrator for assistance.", "User Login")
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
