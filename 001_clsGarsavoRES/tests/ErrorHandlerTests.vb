Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' xUnit makes a new instance for each test, so each test gets its own database file from
''' NewDatabase and sees no rows that another test wrote.
''' </summary>
Public Class ErrorHandlerTests
    Private ReadOnly sDBPath As String = NewDatabase()
    Private ReadOnly clsErrorHandler As New clsGarsavoRES.clsErrorHandler

    <Fact>
    Public Sub BuildErrorMessage_LooksUpTheDescriptionInErrorLibrary()
        ' With error 5's description in ErrorLibrary, the expected text shows the order in which
        ' the parts are joined: description, extra message, line, module, raised message, then the
        ' number.
        Execute(sDBPath, "INSERT INTO ErrorLibrary(errorNo, errorDesc) VALUES(5, 'The file could not be opened.')")

        Assert.Equal("The file could not be opened.  Check the path.  The error occurred on line number 7.  " _
            & "The error occurred in module modFiles.  The actual error raised was: 'Access denied  (Error number 5).", _
            clsErrorHandler.ErrorHandler_BuildErrorMessage(5, "Check the path", 7, "modFiles", "Access denied", sDBPath))
    End Sub

    <Fact>
    Public Sub WriteErrorLog_WritesOneRowWithTodaysDate()
        Assert.True(New clsGarsavoRES.clsEventLog().EventLog_WriteErrorLog(5, "Bob's file", 7, "modFiles", "Don't know", False, 1, "PC'1", sDBPath))

        Assert.Equal(1L, ReadValue(sDBPath, "SELECT COUNT(*) AS n FROM ErrorLog", "n"))
        ' The row comes back pipe-joined: the additional message and computer name keep their
        ' apostrophes, the exception message is expected without its own, False is stored as 0,
        ' and logDtm holds today's date as yyyy-MM-dd.
        Assert.Equal("Bob's file|Dont know|PC'1|0|" & Date.Today.ToString("yyyy-MM-dd"), ReadValue(sDBPath, _
            "SELECT additionalMessage || '|' || exceptionMessage || '|' || computerName || '|' || emailed || '|' || logDtm AS r FROM ErrorLog", "r"))

        ' The messages may be missing, as ErrorHandler_BuildErrorMessage allows.
        Assert.True(New clsGarsavoRES.clsEventLog().EventLog_WriteErrorLog(6, Nothing, 0, Nothing, Nothing, False, 1, "PC1", sDBPath))
        ' Nothing for every message must still give a row, taking the count from 1 to 2.
        Assert.Equal(2L, ReadValue(sDBPath, "SELECT COUNT(*) AS n FROM ErrorLog", "n"))
    End Sub

    <Theory>
    <InlineData(DialogResult.Yes, 1L)>
    <InlineData(DialogResult.No, 0L)>
    Public Sub ErrorHandler_ShowsTheErrorEmailsSupportOnYesAndLogsIt(ByVal answer As DialogResult, ByVal lEmailed As Long)
        Dim smtp As New SmtpListener()
        ' Answers go in opening order: OK closes the error message, the given answer closes the
        ' email offer, and on Yes one more dialog is closed with OK.
        Dim answers As New List(Of Action(Of Form)) From {Dialogs.Reply(DialogResult.OK), Dialogs.Reply(answer)}
        If answer = DialogResult.Yes Then answers.Add(Dialogs.Reply(DialogResult.OK))
        Execute(sDBPath, "UPDATE Users SET smtpServer = '127.0.0.1', smtpPort = " & smtp.Port & ", smtpEmailAddress = 'admin@res.example' WHERE userID = 1")

        Using answered As New Dialogs(answers.ToArray())
            ' An empty exception message with error 0 gives the UNKNOWN wording; Shown(0) is the
            ' first dialog's text, the error message itself.
            Assert.True(clsErrorHandler.ErrorHandler(0, "Disk full", 1, "modFiles", "", 9, "PC1", sDBPath))
            Assert.Equal("The following UNKNOWN error has occurred in the application:    Disk full.  The error occurred on line number 9.  " _
                & "The error occurred in module modFiles  (Error number 0).", answered.Shown(0))
        End Using

        If answer = DialogResult.Yes Then
            Assert.Contains("MAIL FROM:<admin@res.example>", smtp.Received)
            Assert.Contains("RCPT TO:<support@helpdesk.example>", smtp.Received)
            Assert.Contains("Subject: Technical Support Request", smtp.Received)
        Else
            ' On No, no client connects, so Received waits the full two seconds on the session
            ' thread and gives the empty text.
            Assert.Equal("", smtp.Received)
        End If
        ' The logged row records the answer: emailed is 1 after Yes and 0 after No.
        Assert.Equal(lEmailed, ReadValue(sDBPath, "SELECT emailed FROM ErrorLog WHERE userID = 1 AND additionalMessage = 'Disk full'", "emailed"))
    End Sub

    <Fact>
    Public Sub SendEmail_LogsInWithTheUsersDecryptedSMTPPassword()
        Dim smtp As New SmtpListener()
        Execute(sDBPath, "UPDATE Users SET smtpServer = '127.0.0.1', smtpPort = " & smtp.Port & ", smtpEmailAddress = 'admin@res.example', " _
            & "smtpUsername = 'mailer', smtpPassword = '" & New clsGarsavoRES.clsCommon().Common_Encrypt("s3cret") & "' WHERE userID = 1")

        Assert.True(New clsGarsavoRES.clsCommunications().Communications_SendEmail("a@b.example", "Hi", "Body", Nothing, 1, sDBPath))
        ' AUTH PLAIN carries Base64 of a null, the user name, a null and the password, so this
        ' holds only if the stored cipher text was decrypted to s3cret.
        Assert.Contains("AUTH PLAIN " & Convert.ToBase64String(Text.Encoding.ASCII.GetBytes(vbNullChar & "mailer" & vbNullChar & "s3cret")), smtp.Received)
    End Sub

    ''' <summary>A small SMTP listener on 127.0.0.1 that takes one session and keeps what the client sent.</summary>
    Private Class SmtpListener
        Public ReadOnly Port As Integer
        Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)
        ''' <summary>
        ''' The session runs on its own thread because SmtpClient.Send blocks the calling thread
        ''' until the server answers.
        ''' </summary>
        Private ReadOnly session As New Thread(AddressOf Serve)
        Private sReceived As String = ""

        Public Sub New()
            listener.Start()
            Port = CType(listener.LocalEndpoint, IPEndPoint).Port
            session.IsBackground = True
            session.Start()
        End Sub

        Public ReadOnly Property Received As String
            Get
                ' Join waits up to two seconds for QUIT to end the session, so the whole
                ' conversation is kept before it is read.
                session.Join(2000)
                Return sReceived
            End Get
        End Property

        Private Sub Serve()
            Using client As TcpClient = listener.AcceptTcpClient(), reader As New StreamReader(client.GetStream()), writer As New StreamWriter(client.GetStream())
                Dim bData As Boolean = False
                writer.AutoFlush = True
                writer.Write("220 localhost" & vbCrLf)
                Dim sLine As String = reader.ReadLine()
                While sLine IsNot Nothing
                    sReceived &= sLine & vbLf
                    If bData Then
                        ' Inside DATA, only a lone dot ends the message and gets a reply; body
                        ' lines get none.
                        If sLine = "." Then bData = False : writer.Write("250 OK" & vbCrLf)
                    ElseIf sLine.StartsWith("EHLO") Then
                        ' Advertising AUTH PLAIN lets SmtpClient log in when credentials are set,
                        ' which the password test needs.
                        writer.Write("250-localhost" & vbCrLf & "250 AUTH PLAIN" & vbCrLf)
                    ElseIf sLine.StartsWith("AUTH") Then
                        writer.Write("235 OK" & vbCrLf)
                    ElseIf sLine = "DATA" Then
                        bData = True : writer.Write("354 Go on" & vbCrLf)
                    ElseIf sLine = "QUIT" Then
                        writer.Write("221 Bye" & vbCrLf)
                        Exit While
                    Else
                        writer.Write("250 OK" & vbCrLf)
                    End If
                    sLine = reader.ReadLine()
                End While
            End Using
            listener.Stop()
        End Sub
    End Class
End Class
