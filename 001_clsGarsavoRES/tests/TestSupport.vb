Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The dialogs share one screen, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal dialogs that a call opens, in the order that they open, and keeps the text
''' that each showed (a message box's message, else the form's title). Under Mono a message box is
''' a form too; the answers run from a timer, which ticks inside the dialogs' own loops.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly answers As Queue(Of Action(Of Form))
    Private ReadOnly timer As New Timer With {.Interval = 50}
    Private lastForm As Form
    Private ReadOnly iExpected As Integer

    Public Sub New(ByVal ParamArray answers() As Action(Of Form))
        Me.answers = New Queue(Of Action(Of Form))(answers)
        iExpected = answers.Length
        AddHandler timer.Tick, AddressOf Answer
        timer.Start()
    End Sub

    ''' <summary>Closes a dialog with the given result, as its button does.</summary>
    Public Shared Function Reply(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(form) form.DialogResult = result
    End Function

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(form) form.Modal AndAlso form.Visible)
        If top Is Nothing OrElse top Is lastForm Then Return
        lastForm = top
        Dim message As FieldInfo = top.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Shown.Add(If(message Is Nothing, top.Text, CStr(message.GetValue(top))))
        ' A dialog beyond the answers given is cancelled, and the test fails when it ends.
        top.BeginInvoke(If(answers.Count = 0, Reply(DialogResult.Cancel), answers.Dequeue()), top)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
        Assert.Equal(iExpected, Shown.Count)
    End Sub
End Class

Public Module TestDatabase

    ''' <summary>A new RES database made from the shipped schema.</summary>
    Public Function NewDatabase() As String
        Dim sPath As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")
        Dim sSchema As String = Path.Combine(Path.GetDirectoryName(GetType(TestDatabase).Assembly.Location), "RES.sql")
        Using sqlite As Process = Process.Start(New ProcessStartInfo("sqlite3", sPath & " "".read " & sSchema & """") With {.UseShellExecute = False})
            sqlite.WaitForExit()
        End Using
        Return sPath
    End Function

    ''' <summary>A column of the first row that a query returns, read through clsDatabase.</summary>
    Public Function ReadValue(ByVal sDBPath As String, ByVal sSQL As String, ByVal sColumn As String) As Object
        Dim rsDatabase = New clsGarsavoRES.clsDatabase().Database_GetData_ReturnRows(sSQL, sDBPath)
        ReadValue = If(rsDatabase.Read(), rsDatabase(sColumn), Nothing)
        rsDatabase.Close()
    End Function

    Public Sub Execute(ByVal sDBPath As String, ByVal sSQL As String)
        Assert.True(New clsGarsavoRES.clsDatabase().Database_ExecuteCommand(sSQL, sDBPath))
    End Sub
End Module
