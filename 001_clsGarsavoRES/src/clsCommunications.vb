Option Strict On
Option Explicit On

Imports System.Net
Imports System.Net.Mail
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual)> Public Class clsCommunications

#Region "  CLASS- COMMUNICATIONS Class "
'====================================================================================
' Name      :  clsCommunications
' Version   :  1.00
'
' Purpose   :  This class contains the email code for the system.
'====================================================================================

    Public Function Communications_SendEmail(ByVal psTo As String, ByVal psSubject As String, _
        ByVal psBody As String, ByVal psAttachmentPath As String, ByVal piUserID As Integer, _
        ByVal psDBPath As String) As Boolean
        '====================================================================================
        ' Name       : Communications_SendEmail
        ' Purpose    : This function sends an email through the SMTP settings of a user.
        ' Parameters : psTo - the address to send to
        '              psSubject - the subject
        '              psBody - the text of the email
        '              psAttachmentPath - the file to attach, or Nothing
        '              piUserID - the user whose SMTP settings (and address) send the email
        '              psDBPath - the path to the database
        ' Returns    : True if the email was sent
        '====================================================================================
        Dim clsDatabase As New clsDatabase
        Dim clsCommon As New clsCommon
        Dim odrUser As OleDb.OleDbDataReader
        Dim smtpClient As SmtpClient
        Dim mailMessage As MailMessage

        'get the user's SMTP settings
        odrUser = clsDatabase.Database_GetData_ReturnRows( _
            "SELECT smtpServer, smtpPort, smtpUseSSL, smtpUsername, smtpPassword, smtpEmailAddress " _
            & "FROM Users WHERE userID = ?", psDBPath, piUserID)
        odrUser.Read()
        smtpClient = New SmtpClient(odrUser.Item("smtpServer").ToString, CInt(odrUser.Item("smtpPort")))
        smtpClient.EnableSsl = CBool(odrUser.Item("smtpUseSSL"))
        If odrUser.Item("smtpUsername").ToString <> "" Then
            smtpClient.Credentials = New NetworkCredential(odrUser.Item("smtpUsername").ToString, _
                clsCommon.Common_Decrypt(odrUser.Item("smtpPassword").ToString))
        End If
        mailMessage = New MailMessage(odrUser.Item("smtpEmailAddress").ToString, psTo, psSubject, psBody)
        odrUser.Close()

        If psAttachmentPath <> "" Then
            mailMessage.Attachments.Add(New Attachment(psAttachmentPath))
        End If

        Try
            smtpClient.Send(mailMessage)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("EMAIL: The email could not be sent.  The following error occurred: " _
                & ex.Message, "Email")
            Return False
        End Try
        Return True
    End Function
#End Region

End Class
