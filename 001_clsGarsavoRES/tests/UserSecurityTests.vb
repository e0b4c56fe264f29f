Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Each test gets a fresh instance and so its own database; clerk, added by the constructor after
''' the shipped admin, takes userID 2, as tested below.
''' </summary>
Public Class UserSecurityTests
    Private ReadOnly sDBPath As String = NewDatabase()
    Private ReadOnly clsUserSecurity As New clsGarsavoRES.clsUserSecurity
    Private ReadOnly clsCommon As New clsGarsavoRES.clsCommon

    Public Sub New()
        ' clerk: enabled, in a group without User Management; gone: disabled
        Execute(sDBPath, "INSERT INTO UserGroups(userGroupDesc, permissionStr) VALUES('Clerks', '0')")
        ' The new group is expected to get userGroupID 2, which is why clerk is given group 2;
        ' passwords are stored as Common_Encrypt output, the form the credential check is given.
        Execute(sDBPath, "INSERT INTO Users(userName, userGroupID, password, enabled) VALUES('clerk', 2, '" & clsCommon.Common_Encrypt("clerk") & "', 1)")
        Execute(sDBPath, "INSERT INTO Users(userName, userGroupID, password, enabled) VALUES('gone', 1, '" & clsCommon.Common_Encrypt("gone") & "', 0)")
    End Sub

    <Fact>
    Public Sub ValidateUserCredentials_AcceptsTheFirstUser()
        Using New Dialogs()
            ' An empty Dialogs expects no dialog at all, so a success that showed a message would
            ' fail on Dispose; admin with password admin gets ID 1.
            Assert.Equal(1, clsUserSecurity.UserSecurity_ValidateUserCredentials("admin", clsCommon.Common_Encrypt("admin"), sDBPath))
        End Using
    End Sub

    <Theory>
    <InlineData("admin", "wrong", "The password you have entered for the specified user is not valid.")>
    <InlineData("nobody", "admin", "The specified user name does not exist.")>
    <InlineData("gone", "gone", "The specified user account has been disabled.")>
    Public Sub ValidateUserCredentials_RefusesWithItsMessage(ByVal sUserName As String, ByVal sPassword As String, ByVal sMessage As String)
        ' One OK closes the refusal message; Single also fails the test if any other dialog
        ' opened.
        Using answered As New Dialogs(Dialogs.Reply(DialogResult.OK))
            Assert.Equal(0, clsUserSecurity.UserSecurity_ValidateUserCredentials(sUserName, clsCommon.Common_Encrypt(sPassword), sDBPath))
            Assert.Contains(sMessage, answered.Shown.Single())
        End Using
    End Sub

    <Fact>
    Public Sub ValidateUser_GivesTheUsersIDOrSaysThatItDoesNotExist()
        Assert.Equal(2, clsUserSecurity.UserSecurity_ValidateUser("clerk", sDBPath))
        Using answered As New Dialogs(Dialogs.Reply(DialogResult.OK))
            ' A name with an apostrophe that matches no user must give 0 and the missing-user
            ' message rather than a failed query.
            Assert.Equal(0, clsUserSecurity.UserSecurity_ValidateUser("O'Neil", sDBPath))
            Assert.Contains("The specified user name does not exist.", answered.Shown.Single())
        End Using
    End Sub

    <Theory>
    <InlineData("admin", True)>
    <InlineData("clerk", False)>
    <InlineData("nobody", False)>
    Public Sub ValidateUserPermission_ReadsThePositionInTheGroupsPermissionString(ByVal sUserName As String, ByVal bPermitted As Boolean)
        ' Position 0 of the group's permissionStr decides: admin's group permits it, clerk's '0'
        ' does not, and an unknown user gives False with no dialog answered.
        Assert.Equal(bPermitted, clsUserSecurity.UserSecurity_ValidateUserPermission(sUserName, 0, sDBPath))
    End Sub
End Class
