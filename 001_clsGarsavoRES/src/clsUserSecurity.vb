Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
Imports System

<ClassInterface(ClassInterfaceType.AutoDual)> Public Class clsUserSecurity

#Region "  CLASS- USER SECURITY Class "
'====================================================================================
' Name      :  clsUserSecurity
' Version   :  1.00
'
' Created  :  April 2007
' Modified  :
'====================================================================================

    Public Function UserSecurity_ValidateUserCredentials(ByVal psUserName As String, ByVal psPassword As String, ByVal psDBPath As String) As Integer
        '====================================================================================
        ' Name       : UserSecurity_ValidateUserCredentials 
        ' Version    : 1.01
        '
        ' Purposse   : This function checks that a user has entered valid system credentials
        '              and returns the system ID of that user.  It is called before the 
        '              login or once the password needs to be changed.
        ' Parmaters  : psUserName - user's name to check
        '             psPassword - user's password to check
        ' Returns    : iUserID -  the resolved User ID
        ' Modification history:
        ' 30/03/10  Set a standard on equality checks
        '
        '====================================================================================
        Dim odrUser As OleDb.OleDbDataReader
        Dim bFound As Boolean
        Dim iUserID As Integer = 0
        Dim clsDatabase As New clsDatabase

        'check that a user account exists for the username
        odrUser = clsDatabase.Database_GetData_ReturnRows( _
        "SELECT userID, password, enabled " _
        & "FROM Users WHERE userName = '" & Replace(psUserName, "'", "''") & "' ", psDBPath)

        'if the password checks out but the account is not enabled then tell the user
        bFound = odrUser.HasRows
        If bFound = True Then
            odrUser.Read()
            'check that the users password matches
            bFound = psPassword = odrUser.Item("password").ToString
            If bFound = True Then
                'check that the users account is enabled
                bFound = CBool(odrUser.Item("enabled"))
                If bFound = False Then
                    System.Windows.Forms.MessageBox.Show( _
                    "USER CREDENTIALS: The specified user account has been disabled.  Please contact your system administrator " _
                        & "for assistance.", "User Credentials")
                Else
                    'account is enabled and credentials match therefore get the userID
                    iUserID = CInt(odrUser.Item("userID"))
                End If
            Else
                System.Windows.Forms.MessageBox.Show( _
                    "USER CREDENTIALS: The password you have entered for the specified user is not valid.  Please " _
                    & "contact your system administrator for assistance.", "User Credentials")
            End If

        Else  'user account for the username does not exist
            System.Windows.Forms.MessageBox.Show("USER CREDENTIALS: The specified user name does not exist.  Please contact your " _
                & "system administrator for assistance.", "User Credentials")
        End If
        odrUser.Close()

        'return the userID
        Return iUserID
    End Function
    Public Function UserSecurity_ValidateUser(ByVal psUsername As String, _
    ByVal psDBPath As String) As Integer
        '====================================================================================
        ' Name       : UserSecurity_ValidateUser
        ' Version    : 1.01
        '
        ' Purposse   : This function checks that a user has entered valid system credentials
        '              and returns his/her system ID.  It is called when a user must be
        '              selected from within the admin module, excluding logins
        ' Parmaters  : psUsername - the users username
        '              psDBPath - the path to the DB
        ' Returns    : iUserID -  the resolved User ID
        ' Modification history:
        '
        '====================================================================================
        Dim odrUser As OleDb.OleDbDataReader
        Dim bCredentialsCheck As Boolean
        Dim iUserID As Integer = 0
        Dim clsDatabase As New clsDatabase

        'check that a user account exists for the username
        odrUser = clsDatabase.Database_GetData_ReturnRows( _
        "SELECT userID, password, enabled " _
        & "FROM Users WHERE userName = '" & Replace(psUsername, "'", "''") & "' ", psDBPath)

        'if the user account exists then get the userID
        bCredentialsCheck = odrUser.HasRows
        If (bCredentialsCheck = True) Then
            odrUser.Read()
            iUserID = CInt(odrUser.Item("userID"))
        Else 'user account for the username does not exist
            System.Windows.Forms.MessageBox.Show("USER CREDENTIALS: The specified user name does not exist.  Please contact your " _
                & "system administrator for assistance.", "User Credentials")

        End If
        odrUser.Close()

        'return the userID
        Return iUserID

    End Function
    Public Function UserSecurity_ValidateUserPermission(ByVal psUserName As String, _
    ByVal piPermissionNo As Integer, ByVal psDBPath As String) As Boolean
        '====================================================================================
        ' Name       : UserSecurity_ValidateUserPermission
        ' Version    : 1.01
        '
        ' Purposse   : This function takes a username and a potential permission {e.g  "Admin Module"}
        '              and checks if the supplied user is allowed this permission. It does this by
        '              pulling up the permission string associated with the username {from the
        '              users and usergroups tables} and checking the char(1/0) at pi permission no.
        ' Parmaters  : psUserName - username to check
        '             piPermissionNo - permission value to check
        '             psDBPath, the path to the DB
        ' Returns    : True (if the permstring check succeeds)
        '====================================================================================

        Dim clsDatabase As New clsDatabase
        Dim odrUser As OleDb.OleDbDataReader
        Dim bPermitted As Boolean

        'get the usergroup permission string
        odrUser = clsDatabase.Database_GetData_ReturnRows( _
            "SELECT UserGroups.permissionStr " & _
            "FROM UserGroups INNER JOIN Users ON Users.userGroupID = UserGroups.userGroupID " & _
            "WHERE Users.userName = '" & Replace(psUserName, "'", "''") & "'", psDBPath)

        'return the char at piPermisisonNo {1/0}; no row or a shorter string is not permitted

        If odrUser.Read() Then
            bPermitted = (Mid(odrUser.Item("permissionStr").ToString, piPermissionNo + 1, 1) = "1")
        End If

        odrUser.Close()

        Return bPermitted

    End Function
#End Region

End Class
