Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual)> Public Class clsDatabase

#Region "  CLASS- DATABASE Class "
'====================================================================================
' Name      :  clsDatabase
' Version   :  1.00
'
' Purpose   :  This class contains all the database access code for the system.
'====================================================================================

    Public Function Database_GetData_ReturnRows(ByVal psSQL As String, ByVal psDBPath As String, _
        ByVal ParamArray poParameters() As Object) As OleDb.OleDbDataReader
        '====================================================================================
        ' Name       : Database_GetData_ReturnRows
        ' Purpose    : This function runs a query on the database and returns the open reader.
        '              The connection closes when the reader is closed.
        ' Parameters : psSQL - the query, with a ? for each value in poParameters
        '              psDBPath - the path to the database
        '              poParameters - the values of the query's ? parameters, in order
        ' Returns    : the open reader
        '====================================================================================
        Dim oleCon As New OleDb.OleDbConnection(Database_ConnectionString(psDBPath))
        Dim oleCom As New OleDb.OleDbCommand(psSQL, oleCon)
        Dim oValue As Object

        For Each oValue In poParameters
            oleCom.Parameters.AddWithValue("?", oValue)
        Next
        oleCon.Open()
        Return oleCom.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    Public Function Database_ExecuteCommand(ByVal psSQL As String, ByVal psDBPath As String) As Boolean
        '====================================================================================
        ' Name       : Database_ExecuteCommand
        ' Purpose    : This function runs a command (insert, update, delete) on the database.
        ' Parameters : psSQL - the command
        '              psDBPath - the path to the database
        ' Returns    : True if the command ran, False if it failed
        '====================================================================================
        Dim oleCon As New OleDb.OleDbConnection(Database_ConnectionString(psDBPath))

        Try
            oleCon.Open()
            Dim oleCom As New OleDb.OleDbCommand(psSQL, oleCon)
            oleCom.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        Finally
            oleCon.Close()
        End Try
    End Function

    Private Function Database_ConnectionString(ByVal psDBPath As String) As String
        'the path is quoted so that a path with spaces or semicolons stays one Data Source value
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Chr(34) & psDBPath & Chr(34)
    End Function
#End Region

End Class
