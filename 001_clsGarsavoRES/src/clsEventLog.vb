Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
Imports System
Imports Microsoft.VisualBasic.DateAndTime


<ClassInterface(ClassInterfaceType.AutoDual)> Public Class clsEventLog

#Region "  CLASS- EVENT LOG Class "
'====================================================================================
' Name      :  clsEventLog
' Version   :  1.00
'
' Created   :  JUNE 2007
' Modified  :
'
' Purpose   :  This class contains all the event logging code for the system.
'
' Modification History  :  Date - Reason added.
'                           
'====================================================================================

    '====================================================================================
    ' EventLog_WriteErrorLog
    '====================================================================================
    Public Function EventLog_WriteErrorLog(ByRef piErrorNumber As Integer, _
        ByRef psAdditionalMessage As String, ByRef piCodeLineNo As Integer, _
        ByRef psSourceModuleName As String, ByRef psExceptionMessage As String, _
        ByRef pbEmailed As Boolean, ByRef piUserID As Integer, _
        ByRef psComputerName As String, ByRef psDBPath As String) As Boolean
        '====================================================================================
        ' Name       : EventLog_WriteErrorLog
        ' Version    : 1.00
        '
        ' Purpose    : This function enters the error details passed in into the actual error
        '              log table.  
        ' Parameters : piErrorNumber - the automatically assigned error number in the ErrorLog table. 
        '              psAdditionalMessage - a message for the user showing the error message details
        '              piCodeLineNo - the line where the actual error occured 
        '              psSourceModuleName - the module where the error occured     
        '              psExceptionMessage - the actual system exception raised if any 
        '              pbEmailed - has the error been emailed to Garsavo
        '              psComputerName - the computer running the process
        '              psDBPath - the path to the database
        ' Returns    :  the result of the database command
        '====================================================================================

        'declarations and defaults
        Dim clsDatabase As clsDatabase
        Dim bEmailed As Boolean

        'convert email tag to the correct DB value
        If pbEmailed = True Then
            bEmailed = CBool("1")
        Else
            bEmailed = CBool("0")
        End If

        'make a systemlog DB entry
        clsDatabase = New clsDatabase
        With clsDatabase
            Return .Database_ExecuteCommand( _
            " INSERT INTO ErrorLog(errorNo, additionalMessage, codeLineNo, " _
            & "sourceModuleName, exceptionMessage, emailed, userID, computerName, logDtm) " _
             & " VALUES('" _
            & piErrorNumber.ToString _
            & "', '" & Replace(psAdditionalMessage, "'", "''") _
            & "', " & piCodeLineNo.ToString _
            & ", '" & Replace(psSourceModuleName, "'", "''") _
            & "', '" & RemoveApostrophes(psExceptionMessage) _
            & "', " & bEmailed.ToString _
            & ", " & piUserID.ToString _
            & ", '" & Replace(psComputerName, "'", "''") _
            & "', #" & Today.Year.ToString _
            & "/" & Today.Month.ToString _
            & "/" & Today.Day.ToString _
            & "# )", psDBPath)
        End With
    End Function
    Private Function RemoveApostrophes(ByRef psStringToClear As String) As String
        '====================================================================================
        ' Name       : RemoveApostrophes
        ' Version    : 1.00
        '
        ' Purpose    : This function cleanses text and prepares it for DB entry.
        '              All single apostrophies must be removed or
        '              an error will occur (e.g from 'I don't know' to 'I dont know')
        ' Parmaters  : psStringToClear - the string to clean
        ' Returns    :  sStringToReturn - the new version of the string
        '====================================================================================
        Dim sStringToReturn As String = ""

        Dim i As Integer
        For i = 0 To Len(psStringToClear) - 1
            If psStringToClear.Substring(i, 1) <> "'" Then
                sStringToReturn = sStringToReturn & psStringToClear.Substring(i, 1)
            End If
        Next

        'return the new string
        Return sStringToReturn
    End Function
#End Region


End Class
