Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual)> Public Class clsErrorHandler

#Region "  CLASS- ERROR HANDLER Class "
'====================================================================================
' Name      :  clsErrorHandler
' Version   :  1.00
'
' Created   :  14-SEP-2007
' Modified  :
'
' Purpose   :  This class contains all the error handling code for the system.
'
' Modification History  :
'====================================================================================
'====================================================================================
' ErrorHandler_BuildErrorMessage
'====================================================================================
Public Function ErrorHandler_BuildErrorMessage(ByVal piErrorNumber As Integer, ByVal psAdditionalMessage As String, _
    ByVal piCodeLineNumber As Integer, ByVal psSourceModuleName As String, _
    ByVal psExceptionMessage As String, ByVal psDBPath As String) As String
'====================================================================================
' Name       : ErrorHandler_BuildErrorMessage
' Version    : 1.00
'
' Purposse   : This function takes in all the varibales that relate to an error and
'              uses them to build an error message, then returns the error message.
' Parmaters  :  piErrorNumber - the error number to look for
'               psAdditionalMessage - a string containing additional user information
'               piCodeLineNumber - the number of the line of code where the error occurred.
'               psSourceModuleName - the name of the module where the error occurred.
'               psExceptionMessage - the actual system exception message (if any)
'               psDBPath - The path to the db
' Returns    :  the compiled error message
'
' Modification history:
' 
' Date      Reason
' 30/03/10  Set a standard on equality checks
'====================================================================================

    Dim sAdditional As String = ""
    Dim sLineNumber As String
    Dim sSourceModule As String
    Dim sException As String
    Dim bExtra As Boolean
    Dim sMessageParts(7) As String

    bExtra = (psAdditionalMessage <> Nothing) And (psAdditionalMessage <> " ")
    If bExtra = True Then
        sAdditional = "  " & psAdditionalMessage
    End If

    'get the line number
    sLineNumber = ""
    bExtra = (piCodeLineNumber <> 0) And (piCodeLineNumber <> Nothing) And (piCodeLineNumber <> 1)
    If bExtra = True Then
        sLineNumber = ".  The error occurred on line number " & piCodeLineNumber.ToString
    End If

    'get the module nem
    sSourceModule = ""
    bExtra = (psSourceModuleName <> Nothing)
    If bExtra = True Then
        sSourceModule = ".  The error occurred in module " & psSourceModuleName
    End If

    'get the exception message
    sException = ""
    bExtra = (psExceptionMessage <> Nothing)
    If bExtra = True Then
        sException = ".  The actual error raised was: '" & psExceptionMessage
    End If

    'build the error string
    sMessageParts(0) = ErrorHandler_GetErrorDescription(piErrorNumber, psDBPath)
    sMessageParts(1) = sAdditional
    sMessageParts(2) = sLineNumber
    sMessageParts(3) = sSourceModule
    sMessageParts(4) = sException
    sMessageParts(5) = "  (Error number "
    sMessageParts(6) = piErrorNumber.ToString
    sMessageParts(7) = ")."
    ErrorHandler_BuildErrorMessage = String.Concat(sMessageParts)

End Function
'====================================================================================
' ErrorHandler_GetErrorDescription
'====================================================================================
Public Function ErrorHandler_GetErrorDescription(ByVal piErrorNumber As Integer, ByVal psDBPath As String) As String
'====================================================================================
' Name       : ErrorHandler_GetErrorDescription
' Version    : 1.00
'
' Purpose    : This function takes in an error number and returns the normal error message
'              related to it from the db.
' Parameters :  piErrorNumber - the error number to look for
'               psDBPath - the path to the db
' Returns    :  sErrorDescription - the normal error message
'====================================================================================

    Dim odrErrors As OleDb.OleDbDataReader
    Dim sErrorDescription As String = Nothing
    Dim clsDatabase As New clsDatabase

    'open the error table
    odrErrors = clsDatabase.Database_GetData_ReturnRows( _
    " SELECT errorDesc FROM ErrorLibrary WHERE errorNo = " & piErrorNumber.ToString, psDBPath)
    If (odrErrors.HasRows = True) Then
        odrErrors.Read()
        sErrorDescription = odrErrors.Item("errorDesc").ToString
    End If
    odrErrors.Close()

    'return the error message
    ErrorHandler_GetErrorDescription = sErrorDescription
End Function

'====================================================================================
' ErrorHandler
'====================================================================================
Public Function ErrorHandler(ByVal piErrorNumber As Integer, ByVal psAdditionalMessage As String, _
    ByVal piUserID As Integer, ByVal psSourceModuleName As String, _
    ByVal psExceptionMessage As String, ByVal piCodeLineNumber As Integer, _
    ByVal psComputerName As String, ByVal psDBPath As String) As Boolean
'====================================================================================
' Name       : ErrorHandler
' Version    : 1.00
'
' Purpose    : This function takes in all the varibales that relate to an error and
'              treats them as follows.
'              1) Returns an error message to the screen.
'              2) Asks the user if he wants to email the error to Garsavo tech support
'              or not.  If the user chooses yes an email is sent off automatically.
'              3) The error is logged in the system error log along with its details.
'              4) The function returns True.
' Parameters :  piErrorNumber - the error number to look for
'               psAdditionalMessage - a string containing additional user information
'               piCodeLineNumber - the number of the line of code where the error occurred.
'               psSourceModuleName - the name of the module where the error occurred.
'               psExceptionMessage - the actual system exception message (if any)
' Returns    :  True
'====================================================================================

    Dim clsEventLog As clsEventLog
    Dim sErrorMessage As String
    Dim bEmailed As Boolean
    Dim msgString As String = ""
    Dim clsCommunications As clsCommunications

    bEmailed = False

    'build the error mesage as it will appear to the user
    sErrorMessage = ErrorHandler_BuildErrorMessage(piErrorNumber, psAdditionalMessage, _
        piCodeLineNumber, psSourceModuleName, psExceptionMessage, psDBPath)

    'check if the error number was unknown to the developers
    If (piErrorNumber = 0) = True Then
        System.Windows.Forms.MessageBox.Show("The following UNKNOWN error has occurred in the application:  " _
        & sErrorMessage, msgString)
    Else
        'show the error message to the user
        System.Windows.Forms.MessageBox.Show("The following error has occurred in the application: " _
            & sErrorMessage, msgString)
    End If

    'ask the user if he'd like to email the details to GarsaVo or not
    If (System.Windows.Forms.MessageBox.Show( _
        "Would you like to email the error details to Garsavo and by doing so create a technical " & _
        "support call?", msgString, System.Windows.Forms.MessageBoxButtons.YesNo) = _
        System.Windows.Forms.DialogResult.Yes) = True Then
        'user said yes
        'get the technical suppor email sent off to GarsaVo
        clsCommunications = New clsCommunications
        With clsCommunications
            .Communications_SendEmail("support@helpdesk.example", "Technical Support Request", _
                "The following error occurred in the sender's system: " _
                & sErrorMessage, Nothing, piUserID, psDBPath)
        End With
        'set the email tag to true
        bEmailed = True
        'say the email was sent
        System.Windows.Forms.MessageBox.Show("The email has been sent to the Garsavo Technical " _
            & "Support Team, who will contact you as soon as possible to assist in " _
            & "resolving your problem.", "Technical Support Email")
    End If

    'log the error in the DB
    clsEventLog = New clsEventLog
    clsEventLog.EventLog_WriteErrorLog(piErrorNumber, psAdditionalMessage, _
        piCodeLineNumber, psSourceModuleName, psExceptionMessage, _
        bEmailed, piUserID, psComputerName, psDBPath)

    'end the function
    Return True
End Function
#End Region


End Class
