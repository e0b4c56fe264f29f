Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit
Imports UserManager

''' <summary>
''' The program's own forms, as the program joins them: frmUserManager's default instance (the main
''' form) shows frmUserLogin's default instance, and the tests answer it and the message boxes.
''' </summary>
Public Class UserManagerTests

    ''' <summary>
    ''' Each test gets a fresh instance and database, with clerk added as a user whose group lacks
    ''' User Management.
    ''' </summary>
    Private ReadOnly sDBPath As String = NewDatabase()
    Private ReadOnly clsCommon As New clsGarsavoRES.clsCommon

    Public Sub New()
        Execute(sDBPath, "INSERT INTO UserGroups(userGroupDesc, permissionStr) VALUES('Clerks', '0')")
        Execute(sDBPath, "INSERT INTO Users(userName, userGroupID, password, enabled) VALUES('clerk', 2, '" & clsCommon.Common_Encrypt("clerk") & "', 1)")
    End Sub

    ''' <summary>
    ''' Runs a test on a thread of its own, as one run of the program: Cancel ends the program with
    ''' Application.Exit, which under Mono leaves a quit message in the queue of every thread that
    ''' has windows, so that a later dialog on such a thread would close at once.
    ''' </summary>
    Private Shared Sub RunProgram(ByVal test As Action)
        ' An assert failing on the program thread would not reach xUnit, so the exception is
        ' caught, and after Join it is rethrown with its original stack trace.
        Dim failure As Exception = Nothing
        Dim program As New Thread(Sub()
                                      Try
                                          test()
                                      Catch ex As Exception
                                          failure = ex
                                      Finally
                                          ' Clearing the default instances makes the next test's
                                          ' My.Forms access create new forms on its own thread
                                          ' instead of reusing ones from an ended run.
                                          Global.UserManager.My.MyProject.Forms.frmUserManager = Nothing
                                          Global.UserManager.My.MyProject.Forms.frmUserLogin = Nothing
                                      End Try
                                  End Sub)
        program.Start()
        program.Join()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Types a user name and password into the login dialog and presses OK or Cancel.</summary>
    Private Shared Function LogIn(ByVal sUserName As String, ByVal sPassword As String, Optional ByVal bCancel As Boolean = False) As Action(Of Form)
        Return Sub(form)
                   ' The cast holds only for the login dialog, so LogIn answers must be queued for
                   ' the moment it opens.
                   Dim frmLogin As frmUserLogin = CType(form, frmUserLogin)
                   frmLogin.txtUsername.Text = sUserName
                   frmLogin.txtPassword.Text = sPassword
                   ' PerformClick runs the real handlers: OK checks credentials and permission and
                   ' may show a message box, and Cancel closes the dialog.
                   If bCancel Then frmLogin.btnCancel.PerformClick() Else frmLogin.btnOK.PerformClick()
               End Sub
    End Function

    ''' <summary>Starts the main form; its login dialog is answered by the given answers.</summary>
    Private Function Start(ByVal ParamArray answers() As Action(Of Form)) As frmUserManager
        ' My.Forms creates the default instance on first access, here on the program thread.
        Dim frmMain As frmUserManager = Global.UserManager.My.MyProject.Forms.frmUserManager
        frmMain.gsDBPath = sDBPath
        ' Show opens the login dialog modally, so the given answers must cover every dialog it
        ' leads to; Dispose asserts their count.
        Using New Dialogs(answers)
            frmMain.Show()
        End Using
        ' DoEvents processes window messages still queued after Show, before the test reads the
        ' form.
        Application.DoEvents()
        Return frmMain
    End Function

    ''' <summary>Picks an item of a combo box from its drop-down, as the user does.</summary>
    Private Shared Sub Pick(ByVal combo As ComboBox, ByVal sItem As String)
        ' Setting SelectedItem does not raise DropDownClosed; calling the protected
        ' OnDropDownClosed by reflection raises it, so any handler for that event runs as it would
        ' for a user's pick.
        combo.SelectedItem = sItem
        GetType(ComboBox).GetMethod("OnDropDownClosed", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(combo, {EventArgs.Empty})
    End Sub

    Private Function CanLogIn(ByVal sUserName As String, ByVal sPassword As String) As Boolean
        Dim frmMain As frmUserManager = Global.UserManager.My.MyProject.Forms.frmUserManager
        ' Resetting gbLogin means True afterwards can only come from this login.
        frmMain.gbLogin = False
        Using New Dialogs(LogIn(sUserName, sPassword))
            ' ShowDialog blocks until the answered OK closes the dialog; a refusal opens more
            ' dialogs than answered, which are cancelled and fail the test on Dispose.
            Global.UserManager.My.MyProject.Forms.frmUserLogin.ShowDialog()
        End Using
        Return frmMain.gbLogin
    End Function

    <Fact>
    Public Sub Login_AcceptsAUserWithUserManagement()
        RunProgram(Sub()
            Dim frmMain As frmUserManager = Start(LogIn("admin", "admin"))

            Assert.True(frmMain.gbLogin)
            Assert.True(frmMain.Visible)
            ' After login both combo boxes are filled, users and groups in the order asserted.
            Assert.Equal({"admin", "clerk"}, frmMain.cmbUser.Items.Cast(Of String))
            Assert.Equal({"Administrators", "Clerks"}, frmMain.cmbUGUserGroup.Items.Cast(Of String))
        End Sub)
    End Sub

    <Theory>
    <InlineData("admin", "wrong", "USER CREDENTIALS: The password you have entered")>
    <InlineData("clerk", "clerk", "USER PERMISSIONS: The specified user's group does not have the User Management permission.")>
    Public Sub Login_RefusesWithAMessageAndCancelExits(ByVal sUserName As String, ByVal sPassword As String, ByVal sMessage As String)
        RunProgram(Sub()
            ' Three answers: the login attempt, OK on the refusal message, then Cancel on the
            ' login dialog still open, which ends the program.
            Dim answered As New Dialogs(LogIn(sUserName, sPassword), Dialogs.Reply(DialogResult.OK), LogIn("", "", True))
            Dim frmMain As frmUserManager = Global.UserManager.My.MyProject.Forms.frmUserManager
            frmMain.gsDBPath = sDBPath

            Using answered
                frmMain.Show()
            End Using

            ' Shown(0) is the login dialog's title, so Shown(1) is the refusal message.
            Assert.StartsWith(sMessage, answered.Shown(1))
            Assert.False(frmMain.gbLogin)
            ' After Cancel the main form is not visible and gbLogin stays False.
            Assert.False(frmMain.Visible)
        End Sub)
    End Sub

    <Fact>
    Public Sub Users_AreInsertedLoadedRenamedAndDeleted()
        RunProgram(Sub()
            Dim frmMain As frmUserManager = Start(LogIn("admin", "admin"))
            Dim saved As New Dialogs(Dialogs.Reply(DialogResult.OK))

            frmMain.btnNew.PerformClick()
            ' The apostrophe in the name must survive the save; the check below doubles it inside
            ' its SQL literal.
            frmMain.txtUsername.Text = "O'Hara"
            frmMain.cmbUserGroup.SelectedItem = "Clerks"
            frmMain.txtPassword.Text = "pw1"
            frmMain.txtPasswordConfirm.Text = "pw1"
            frmMain.chkEnabled.Checked = True
            ' No port is typed, yet the row must get 25.
            frmMain.txtSMTPServer.Text = "mail.example"
            frmMain.txtSMTPPassword.Text = "smtp1"
            Using saved
                frmMain.btnSave.PerformClick()
            End Using
            Assert.Equal("User details saved.", saved.Shown.Single())
            Assert.Equal(25L, ReadValue(sDBPath, "SELECT smtpPort FROM Users WHERE userName = 'O''Hara'", "smtpPort"))
            ' Common_Encrypt gives the same cipher text for the same text, so the stored password
            ' is compared with a fresh encryption.
            Assert.Equal(clsCommon.Common_Encrypt("pw1"), ReadValue(sDBPath, "SELECT password FROM Users WHERE userName = 'O''Hara'", "password"))

            ' Loading puts both decrypted passwords in their boxes and selects the user's group.
            Pick(frmMain.cmbUser, "O'Hara")
            Assert.Equal("pw1", frmMain.txtPassword.Text)
            Assert.Equal("smtp1", frmMain.txtSMTPPassword.Text)
            Assert.Equal("Clerks", frmMain.cmbUserGroup.Text)
            frmMain.txtUsername.Text = "Hara"
            Using New Dialogs(Dialogs.Reply(DialogResult.OK))
                frmMain.btnSave.PerformClick()
            End Using
            ' The renamed user keeps userID 3, so the save updated the loaded row; an insert would
            ' have given a new ID.
            Assert.Equal(3L, ReadValue(sDBPath, "SELECT userID FROM Users WHERE userName = 'Hara'", "userID"))
            ' The user list is refilled after the save, showing the new name.
            Assert.Equal({"admin", "clerk", "Hara"}, frmMain.cmbUser.Items.Cast(Of String))

            Pick(frmMain.cmbUser, "Hara")
            ' Yes answers the delete confirmation and OK the notice, whose text is Shown(1).
            Using deleted As New Dialogs(Dialogs.Reply(DialogResult.Yes), Dialogs.Reply(DialogResult.OK))
                frmMain.btnDelete.PerformClick()
                Assert.Equal("User deleted.", deleted.Shown(1))
            End Using
            ' ReadValue gives Nothing when the query returns no row.
            Assert.Null(ReadValue(sDBPath, "SELECT userID FROM Users WHERE userID = 3", "userID"))
        End Sub)
    End Sub

    <Fact>
    Public Sub Users_WhoseGroupWasDeletedStillLoad()
        RunProgram(Sub()
            Dim frmMain As frmUserManager = Start(LogIn("admin", "admin"))
            ' TabPage2 holds the user-group controls.
            frmMain.tabUserManager.SelectedTab = frmMain.TabPage2

            ' Deleting Clerks leaves clerk with a userGroupID that no group has.
            Pick(frmMain.cmbUGUserGroup, "Clerks")
            Using New Dialogs(Dialogs.Reply(DialogResult.Yes), Dialogs.Reply(DialogResult.OK))
                frmMain.btnUGDelete.PerformClick()
            End Using
            Pick(frmMain.cmbUser, "clerk")
            Assert.Equal("clerk", frmMain.txtUsername.Text)
            ' The user still loads, with no group selected, rather than failing.
            Assert.Equal(-1, frmMain.cmbUserGroup.SelectedIndex)
        End Sub)
    End Sub

    <Fact>
    Public Sub Users_AreNotSavedWhenThePasswordConfirmationDiffers()
        RunProgram(Sub()
            Dim frmMain As frmUserManager = Start(LogIn("admin", "admin"))

            Pick(frmMain.cmbUser, "clerk")
            ' Loading filled the password box with the decrypted password, so changing only the
            ' confirmation makes them differ.
            frmMain.txtPasswordConfirm.Text = "other"
            Using refused As New Dialogs(Dialogs.Reply(DialogResult.OK))
                frmMain.btnSave.PerformClick()
                Assert.Equal("The password and confirm password does not match, cannot save the user.", refused.Shown.Single())
            End Using
            ' The refused save leaves the stored password as encrypted by the constructor.
            Assert.Equal(clsCommon.Common_Encrypt("clerk"), ReadValue(sDBPath, "SELECT password FROM Users WHERE userName = 'clerk'", "password"))
        End Sub)
    End Sub

    <Fact>
    Public Sub Users_LoadedAndSavedAgainStillLogIn()
        RunProgram(Sub()
            Dim frmMain As frmUserManager = Start(LogIn("admin", "admin"))

            ' Load decrypts the password into its box and save encrypts it again, so the stored
            ' cipher text must still match what the login check compares.
            Pick(frmMain.cmbUser, "admin")
            Using New Dialogs(Dialogs.Reply(DialogResult.OK))
                frmMain.btnSave.PerformClick()
            End Using

            Assert.True(CanLogIn("admin", "admin"))
        End Sub)
    End Sub

    <Fact>
    Public Sub Groups_AreInsertedLoadedRenamedAndDeleted()
        RunProgram(Sub()
            Dim frmMain As frmUserManager = Start(LogIn("admin", "admin"))
            frmMain.tabUserManager.SelectedTab = frmMain.TabPage2

            frmMain.btnUGNew.PerformClick()
            frmMain.txtUGUserGroup.Text = "Managers"
            ' The check box maps to position 0 of permissionStr: checked is stored as '1'.
            frmMain.chkUGUserManager.Checked = True
            Using saved As New Dialogs(Dialogs.Reply(DialogResult.OK))
                frmMain.btnUGSave.PerformClick()
                Assert.Equal("User group details saved.", saved.Shown.Single())
            End Using
            Assert.Equal("1", ReadValue(sDBPath, "SELECT permissionStr FROM UserGroups WHERE userGroupDesc = 'Managers'", "permissionStr"))

            Pick(frmMain.cmbUGUserGroup, "Managers")
            Assert.True(frmMain.chkUGUserManager.Checked)
            frmMain.txtUGUserGroup.Text = "Leads"
            frmMain.chkUGUserManager.Checked = False
            Using New Dialogs(Dialogs.Reply(DialogResult.OK))
                frmMain.btnUGSave.PerformClick()
            End Using
            ' userGroupID 3 with the new name shows the save updated the loaded group instead of
            ' adding one.
            Assert.Equal("0", ReadValue(sDBPath, "SELECT permissionStr FROM UserGroups WHERE userGroupID = 3 AND userGroupDesc = 'Leads'", "permissionStr"))
            ' The group list on the Users tab is refilled too.
            Assert.Equal({"Administrators", "Clerks", "Leads"}, frmMain.cmbUserGroup.Items.Cast(Of String))

            Pick(frmMain.cmbUGUserGroup, "Leads")
            Using deleted As New Dialogs(Dialogs.Reply(DialogResult.Yes), Dialogs.Reply(DialogResult.OK))
                frmMain.btnUGDelete.PerformClick()
                Assert.Equal("Deleted user group.", deleted.Shown(1))
            End Using
            Assert.Null(ReadValue(sDBPath, "SELECT userGroupID FROM UserGroups WHERE userGroupID = 3", "userGroupID"))
        End Sub)
    End Sub
End Class
