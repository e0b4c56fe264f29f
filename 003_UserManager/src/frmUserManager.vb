' Provides a Windows form for maintaining the users and user groups held in a database file, and
' it opens only after a login dialog succeeds. Each database action makes its own clsDatabase call
' with gsDBPath and builds its SQL text from the form's controls. Choosing a name from a drop-down
' loads that row into the edit controls and records its ID in giUserID or giUserGroupID. A later
' Save uses that ID to pick the row to update, and with no name selected Save inserts instead.
' After each successful save or delete, the affected lists are refilled and the edit controls
' cleared through the New handlers.
Imports clsGarsavoRES.clsCommon
Imports clsGarsavoRES.clsDatabase
Imports System.Data.OleDb

Public Class frmUserManager
    ''' <summary>
    ''' ID of the user last loaded from cmbUser, used only in the WHERE clause of the user UPDATE;
    ''' -1 until a user is loaded.
    ''' </summary>
    Private giUserID As Integer = -1
    ''' <summary>
    ''' ID of the group last loaded from cmbUGUserGroup, used only in the WHERE clause of the group
    ''' UPDATE; -1 until a group is loaded.
    ''' </summary>
    Private giUserGroupID As Integer = -1
    ''' <summary>
    ''' Read once the login dialog returns; unless it is True by then, the application exits.
    ''' </summary>
    Public gbLogin As Boolean = False
    ''' <summary>
    ''' Database file passed to every query and command on this form.
    ''' </summary>
    Public gsDBPath As String = "C:\Garsavo\RES\RES.mdb"
    Public gsDBConnectionStr As String

    Private Sub frmUserManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Chr(34) wraps the path in double quotes so a path containing spaces stays one Data
        ' Source value.
        gsDBConnectionStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Chr(34) & gsDBPath & Chr(34)

        ' ShowDialog blocks the rest of Load until the login dialog closes, so gbLogin is checked
        ' only after the user has finished with it.
        frmUserLogin.ShowDialog()
        If Not gbLogin Then
            Application.Exit()
        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Filling the lists in Shown rather than Load keeps the queries after the login check.
    ''' </summary>
    Private Sub frmUserManager_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Load the combo boxes
        PopulateUserComboBox()
        PopulateUserGroupComboBox()
    End Sub

    ''' <summary>
    ''' Refills cmbUser with every user name in alphabetical order; the save and delete handlers
    ''' call it again so the list reflects their changes.
    ''' </summary>
    Private Sub PopulateUserComboBox()
        Dim objDatabase As New clsGarsavoRES.clsDatabase(), rsDatabase As OleDbDataReader

        rsDatabase = objDatabase.Database_GetData_ReturnRows("SELECT userName FROM Users ORDER BY userName", gsDBPath)

        cmbUser.Items.Clear()
        While rsDatabase.Read
            cmbUser.Items.Add(rsDatabase("userName").ToString)
        End While
        rsDatabase.Close()
    End Sub

    ''' <summary>
    ''' Both group combos are filled from one reader in the same loop, so they hold identical items
    ''' in identical order, which the index lookup in cmbUser_DropDownClosed depends on.
    ''' </summary>
    Private Sub PopulateUserGroupComboBox()
        Dim objDatabase As New clsGarsavoRES.clsDatabase(), rsDatabase As OleDbDataReader

        rsDatabase = objDatabase.Database_GetData_ReturnRows("SELECT userGroupDesc FROM UserGroups ORDER BY userGroupDesc", gsDBPath)

        cmbUserGroup.Items.Clear()
        cmbUGUserGroup.Items.Clear()
        While rsDatabase.Read
            cmbUserGroup.Items.Add(rsDatabase("userGroupDesc").ToString)
            cmbUGUserGroup.Items.Add(rsDatabase("userGroupDesc").ToString)
        End While
        rsDatabase.Close()
    End Sub

    ''' <summary>
    ''' Clearing the selection leaves cmbUser.Text empty, which btnSave_Click reads as "insert a new
    ''' user"; giUserID keeps its old value but the insert does not use it.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' New user
        cmbUser.SelectedIndex = -1
        txtUsername.Text = ""
        txtPassword.Text = ""
        txtPasswordConfirm.Text = ""
        txtSMTPEmailAddress.Text = ""
        txtSMTPPassword.Text = ""
        txtSMTPPort.Text = ""
        txtSMTPServer.Text = ""
        txtSMTPUsername.Text = ""
        cmbUserGroup.SelectedIndex = -1
        chkEnabled.Checked = False
        chkSMTPUseSSL.Checked = False

        txtUsername.Select()
    End Sub

    ''' <summary>
    ''' The empty cmbUGUserGroup.Text left here makes the next group save an INSERT.
    ''' </summary>
    Private Sub btnUGNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUGNew.Click
        ' New user group
        cmbUGUserGroup.SelectedIndex = -1
        txtUGUserGroup.Text = ""
        chkUGUserManager.Checked = False

        txtUGUserGroup.Select()
    End Sub

    ''' <summary>
    ''' Runs when the list closes, not on every selection change, and loads the named user only if
    ''' some text is present. The name comes from the list filled from the same table, so the first
    ''' matching row is read. The LEFT JOIN keeps a user whose group row no longer exists, with a
    ''' null group description.
    ''' </summary>
    Private Sub cmbUser_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUser.DropDownClosed
        Dim objDatabase As New clsGarsavoRES.clsDatabase(), objCommon As New clsGarsavoRES.clsCommon(), rsDatabase As OleDbDataReader

        If cmbUser.Text <> "" Then
            ' Single quotes in the name are doubled so the value stays one SQL string literal,
            ' e.g. it's becomes it''s.
            rsDatabase = objDatabase.Database_GetData_ReturnRows("SELECT      " & _
                                                                    "Users.userID, Users.userName, Users.password, Users.enabled, UserGroups.userGroupDesc, " & _
                                                                    "     Users.smtpServer, Users.smtpUsername, Users.smtpPassword, Users.smtpEmailAddress, " & _
                                                                    "     Users.smtpPort, Users.smtpUseSSL " & _
                                                                    "FROM        Users LEFT JOIN " & _
                                                                    " UserGroups ON UserGroups.userGroupID = Users.userGroupID " & _
                                                                    "WHERE       Users.userName = '" & cmbUser.Text.Replace("'", "''") & "'", gsDBPath)

            rsDatabase.Read()
            giUserID = rsDatabase("userID")
            txtUsername.Text = rsDatabase("userName").ToString
            ' Common_Decrypt reverses the Common_Encrypt applied when the user is saved. The same
            ' text goes into the confirm box, so an unchanged password passes the match check in
            ' btnSave_Click.
            txtPassword.Text = objCommon.Common_Decrypt(rsDatabase("password").ToString)
            txtPasswordConfirm.Text = txtPassword.Text
            ' The index comes from cmbUGUserGroup and is used on cmbUserGroup, which is valid only
            ' while both lists hold the same items in the same order. A missing name (the user's
            ' group was deleted) gives -1 and clears the selection.
            cmbUserGroup.SelectedIndex = cmbUGUserGroup.Items.IndexOf(rsDatabase("userGroupDesc").ToString)
            ' The stored enabled and smtpUseSSL values are converted implicitly to Boolean for the
            ' check boxes.
            chkEnabled.Checked = rsDatabase("enabled")
            txtSMTPServer.Text = rsDatabase("smtpServer").ToString
            txtSMTPUsername.Text = rsDatabase("smtpUsername").ToString
            ' The SMTP password is stored encrypted and decrypted the same way as the login
            ' password.
            txtSMTPPassword.Text = objCommon.Common_Decrypt(rsDatabase("smtpPassword").ToString)
            txtSMTPEmailAddress.Text = rsDatabase("smtpEmailAddress").ToString
            txtSMTPPort.Text = rsDatabase("smtpPort").ToString
            chkSMTPUseSSL.Checked = rsDatabase("smtpUseSSL")

            rsDatabase.Close()
        End If
    End Sub

    ''' <summary>
    ''' Loads the chosen group's ID, name and permission flags into the group edit controls.
    ''' </summary>
    Private Sub cmbUGUserGroup_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUGUserGroup.DropDownClosed
        Dim objDatabase As New clsGarsavoRES.clsDatabase(), rsDatabase As OleDbDataReader

        If cmbUGUserGroup.Text <> "" Then
            rsDatabase = objDatabase.Database_GetData_ReturnRows("SELECT userGroupID, userGroupDesc, permissionStr FROM UserGroups WHERE userGroupDesc = '" & cmbUGUserGroup.Text.Replace("'", "''") & "'", gsDBPath)

            rsDatabase.Read()
            giUserGroupID = rsDatabase("userGroupID")
            txtUGUserGroup.Text = rsDatabase("userGroupDesc")
            ' The first character of permissionStr is the User Manager flag, written at the same
            ' position by BuildPermissionStr: "1" ticks the box, and any other character clears
            ' it.
            chkUGUserManager.Checked = (rsDatabase("permissionStr").ToString.Substring(0, 1) = "1")

            rsDatabase.Close()
        End If
    End Sub

    ''' <summary>
    ''' Deletes by user name rather than giUserID, then refreshes the list and clears the form.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Delete user
        If cmbUser.Text <> "" Then
            If MessageBox.Show("Are you sure you want to delete the current user?", "Delete User", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Dim objDatabase As New clsGarsavoRES.clsDatabase()

                If objDatabase.Database_ExecuteCommand("DELETE FROM Users WHERE userName = '" & cmbUser.Text.Replace("'", "''") & "'", gsDBPath) Then
                    MessageBox.Show("User deleted.", "Delete User")
                    PopulateUserComboBox()
                    btnNew_Click(sender, e)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one character per permission, "1" when its box is ticked and "0" otherwise. Only the
    ''' User Manager flag exists, so a ticked box gives "1". New flags must be appended in the order
    ''' cmbUGUserGroup_DropDownClosed reads them.
    ''' </summary>
    Private Function BuildPermissionStr() As String
        Dim sPermissionStr As String = ""

        If chkUGUserManager.Checked Then sPermissionStr = sPermissionStr & "1" Else sPermissionStr = sPermissionStr & "0"

        BuildPermissionStr = sPermissionStr
    End Function

    Private Sub btnUGSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUGSave.Click
        Try
            Dim objDatabase As New clsGarsavoRES.clsDatabase(), sPermissionStr As String, bOK As Boolean

            ' Build the permissions string
            sPermissionStr = BuildPermissionStr()

            ' With no group selected the group is inserted. Otherwise the row with giUserGroupID
            ' is updated, so renaming a group keeps its ID and users linked by that ID stay
            ' linked.
            bOK = False

            ' Save details for user group
            If cmbUGUserGroup.Text = "" Then
                ' Insert
                bOK = objDatabase.Database_ExecuteCommand("INSERT INTO UserGroups(userGroupDesc, permissionStr) VALUES('" & txtUGUserGroup.Text.Replace("'", "''") & "', '" & sPermissionStr & "')", gsDBPath)
            Else
                ' Update
                bOK = objDatabase.Database_ExecuteCommand("UPDATE  UserGroups " & _
                    "SET     userGroupDesc = '" & txtUGUserGroup.Text.Replace("'", "''") & "',  permissionStr = '" & sPermissionStr & "' " & _
                    "WHERE   userGroupID = " & giUserGroupID.ToString, gsDBPath)
            End If

            ' When the command reports failure, the form keeps its values so the user can correct
            ' them.
            If bOK Then
                MessageBox.Show("User group details saved.", "Saved")
                ' Refilling both group lists here also keeps the user tab's group list in step
                ' with the new or renamed group.
                PopulateUserGroupComboBox()
                btnUGNew_Click(sender, e)
            End If
        Catch ex As Exception
            ' Any exception, including from the database call, lands here, and the lists and edit
            ' controls are left unchanged.
            MessageBox.Show("Could not save the user, please check that all the information is correct before attempting to save.", "Save User Group")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the user tab. With a user selected in cmbUser, it updates the row whose userID is
    ''' giUserID, so the name itself can be changed. With none selected, it inserts a new row. The
    ''' group is stored by ID, looked up from the chosen description.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' A mismatch is caught before any database work, so nothing is read or written.
            If txtPassword.Text = txtPasswordConfirm.Text Then
                Dim objDatabase As New clsGarsavoRES.clsDatabase(), objCommon As New clsGarsavoRES.clsCommon()
                Dim iUserGroupID As Integer, bOK As Boolean, rsDatabase As OleDbDataReader
                ' Each SMTP text value is prepared as a complete SQL literal, quotes included, so
                ' the statements can splice it in directly.
                Dim sEnabled As String, sSMTPPort As String, sSMTPServer As String, sSMTPUsername As String, sSMTPPassword As String, sSMTPEmailAddress As String, sSMTPUseSSL As String

                ' 1) Get the id for the user group
                rsDatabase = objDatabase.Database_GetData_ReturnRows("SELECT userGroupID FROM UserGroups WHERE userGroupDesc = '" & cmbUserGroup.Text.Replace("'", "''") & "'", gsDBPath)
                ' If no group is selected, no row matches, so reading userGroupID throws and the
                ' Catch below reports the error once the reader is closed; nothing is saved.
                rsDatabase.Read()
                Try
                    iUserGroupID = rsDatabase("userGroupID")
                Finally
                    ' The Finally closes the reader even when the group lookup throws, before
                    ' control reaches the outer Catch.
                    rsDatabase.Close()
                End Try

                ' 2) Build the smtp values
                bOK = False
                sSMTPPort = txtSMTPPort.Text
                ' An empty port defaults to 25, the SMTP port. CInt then normalises the text, e.g.
                ' " 0587 " becomes "587" and "25.6" becomes "26". Non-numeric text throws before any
                ' SQL runs.
                If sSMTPPort = "" Then sSMTPPort = "25"
                sSMTPPort = CInt(sSMTPPort).ToString

                ' The check boxes are written as numeric literals 1 and 0 in the SQL.
                If chkEnabled.Checked Then
                    sEnabled = "1"
                Else
                    sEnabled = "0"
                End If

                If chkSMTPUseSSL.Checked Then
                    sSMTPUseSSL = "1"
                Else
                    sSMTPUseSSL = "0"
                End If

                ' An empty box is written as an empty string literal rather than left out of the
                ' statement.
                If txtSMTPServer.Text = "" Then
                    sSMTPServer = "''"
                Else
                    sSMTPServer = "'" & txtSMTPServer.Text.Replace("'", "''") & "'"
                End If

                If txtSMTPUsername.Text = "" Then
                    sSMTPUsername = "''"
                Else
                    sSMTPUsername = "'" & txtSMTPUsername.Text.Replace("'", "''") & "'"
                End If

                If txtSMTPPassword.Text = "" Then
                    sSMTPPassword = "''"
                Else
                    ' The SMTP password is encrypted before storage and decrypted by
                    ' Common_Decrypt when the user is loaded.
                    sSMTPPassword = "'" & objCommon.Common_Encrypt(txtSMTPPassword.Text) & "'"
                End If

                If txtSMTPEmailAddress.Text = "" Then
                    sSMTPEmailAddress = "''"
                Else
                    sSMTPEmailAddress = "'" & txtSMTPEmailAddress.Text.Replace("'", "''") & "'"
                End If

                ' 3) Save details for user
                If cmbUser.Text <> "" Then
                    ' Update
                    bOK = objDatabase.Database_ExecuteCommand("UPDATE " & _
                            "     Users " & _
                            "SET         Users.userName = '" & txtUsername.Text.Replace("'", "''") & "',  " & _
                            "Users.userGroupID = " & iUserGroupID.ToString & ",  " & _
                            "Users.password = '" & objCommon.Common_Encrypt(txtPassword.Text) & "',  " & _
                            "Users.enabled = " & sEnabled & ",  " & _
                            "Users.smtpServer = " & sSMTPServer & ",  " & _
                            "Users.smtpUsername = " & sSMTPUsername & ",  " & _
                            "Users.smtpPassword = " & sSMTPPassword & ",  " & _
                            "Users.smtpEmailAddress = " & sSMTPEmailAddress & ",  " & _
                            "Users.smtpPort = " & sSMTPPort & ", " & _
                            "Users.smtpUseSSL = " & sSMTPUseSSL & " " & _
                            "WHERE        Users.userID = " & giUserID.ToString, gsDBPath)
                Else
                    ' Insert
                    bOK = objDatabase.Database_ExecuteCommand("INSERT INTO Users([userName], [userGroupID], [password], [enabled], [smtpServer], [smtpUsername], [smtpPassword], [smtpEmailAddress], [smtpPort], [smtpUseSSL]) " & _
                                    "VALUES('" & txtUsername.Text.Replace("'", "''") & "', " & iUserGroupID.ToString & ", '" & objCommon.Common_Encrypt(txtPassword.Text) & "', " & sEnabled & ", " & sSMTPServer & ", " & sSMTPUsername & ", " & sSMTPPassword & ", " & sSMTPEmailAddress & ", " & sSMTPPort & ", " & sSMTPUseSSL & ")", gsDBPath)
                End If

                ' bOK stays False when the command fails, so the form keeps the entered values
                ' instead of being cleared.
                If bOK Then
                    MessageBox.Show("User details saved.", "Saved")
                    ' Only the user list is refreshed, because a user save does not change any
                    ' group.
                    PopulateUserComboBox()
                    btnNew_Click(sender, e)
                End If

            Else
                MessageBox.Show("The password and confirm password does not match, cannot save the user.", "Save User")
            End If
        Catch ex As Exception
            ' Unlike the group save, this message appends the exception text, e.g. from a
            ' non-numeric port or a missing group.
            MessageBox.Show("Could not save the user, please check that all the information is correct before attempting to save.  The following error occurred: " & ex.Message, "Save User")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by description, then refreshes both group lists. Users still pointing at the deleted
    ''' group load with no group selected.
    ''' </summary>
    Private Sub btnUGDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUGDelete.Click
        ' Delete user group
        If cmbUGUserGroup.Text <> "" Then
            If MessageBox.Show("Are you sure you want to delete the current user group?", "Delete User Group", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Dim objDatabase As New clsGarsavoRES.clsDatabase()

                If objDatabase.Database_ExecuteCommand("DELETE FROM UserGroups WHERE userGroupDesc = '" & cmbUGUserGroup.Text.Replace("'", "''") & "'", gsDBPath) Then
                    MessageBox.Show("Deleted user group.", "Delete User Group")
                    PopulateUserGroupComboBox()
                    btnUGNew_Click(sender, e)
                End If
            End If
        End If
    End Sub
End Class
