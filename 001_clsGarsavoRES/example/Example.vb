' The example of clsGarsavoRES: finds a user's ID, then reports an error through clsErrorHandler,
' which shows it, offers to email support with that user's SMTP settings, and logs it.
' Usage: Example.exe <path to RES database> [user name, default admin]
Module Example

    Sub Main(ByVal args() As String)
        Dim sDBPath As String = args(0)
        Dim sUserName As String = If(args.Length > 1, args(1), "admin")
        Dim clsUserSecurity As New clsGarsavoRES.clsUserSecurity
        Dim clsErrorHandler As New clsGarsavoRES.clsErrorHandler
        Dim iUserID As Integer

        iUserID = clsUserSecurity.UserSecurity_ValidateUser(sUserName, sDBPath)
        Console.WriteLine("User ID of " & sUserName & ": " & iUserID)

        Console.WriteLine("ErrorHandler returned: " & clsErrorHandler.ErrorHandler(0, "The example's error.", _
            iUserID, "Example", "The example's exception", 12, Environment.MachineName, sDBPath))
    End Sub

End Module
