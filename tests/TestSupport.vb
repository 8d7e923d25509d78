Option Strict Off
Option Explicit On
Imports System.Threading
Imports System.Windows.Forms
Imports Mono.Data.Sqlite

' The tests share one database and the library's globals, so they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a new Local.mdb made from the schema in folder 3 of GlobalSettings.ini
''' (the test assemblies' folder), and the open dialogs and message boxes, worked on their own
''' threads.
''' </summary>
Friend Module TestSupport

    Friend ReadOnly DatabasePath As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Local.mdb")

    ''' <summary>
    ''' Makes the database from schema.sql, then runs SQL in it.
    ''' </summary>
    Friend Sub MakeDatabase(ByVal SQL As String)
        IO.File.Delete(DatabasePath)
        Using connection As New SqliteConnection("Data Source=" & DatabasePath)
            connection.Open()
            Using command As New SqliteCommand(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")) & SQL, connection)
                command.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The rows of PanelNotes, one "PanelGUID|NoteTypeID|NoteHeader|Memo" string a row.
    ''' </summary>
    Friend Function PanelNotes() As String()
        Dim rows As New List(Of String)
        Using connection As New SqliteConnection("Data Source=" & DatabasePath)
            connection.Open()
            Using command As New SqliteCommand("SELECT PanelGUID || '|' || NoteTypeID || '|' || NoteHeader || '|' || Memo FROM PanelNotes", connection), reader As SqliteDataReader = command.ExecuteReader()
                While reader.Read()
                    rows.Add(reader.GetString(0))
                End While
            End Using
        End Using
        Return rows.ToArray()
    End Function

    Friend Function OpenForms() As Form()
        Try
            Return Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToArray()
        Catch ex As InvalidOperationException
            Return {}
        End Try
    End Function

    ''' <summary>
    ''' Waits up to 10 s for a shown form of the type named, a frmAccountNotes or a MessageBoxForm.
    ''' </summary>
    Friend Function WaitForForm(ByVal TypeName As String) As Form
        For i As Integer = 1 To 100
            Dim found As Form = OpenForms().FirstOrDefault(Function(f) f.GetType().Name = TypeName)
            If found IsNot Nothing Then Return found
            Thread.Sleep(100)
        Next
        Throw New TimeoutException("No " & TypeName & " was shown.")
    End Function

    Friend Function WaitForDialog() As AccountNotes.frmAccountNotes
        Return WaitForForm("frmAccountNotes")
    End Function

    ''' <summary>
    ''' Waits up to 10 s until the dialog has closed and Initialize may open it again.
    ''' </summary>
    Friend Sub WaitForClose()
        For i As Integer = 1 To 100
            If Not AccountNotes.clsAccountNotes.bAccountNotesAlreadyOpen Then Return
            Thread.Sleep(100)
        Next
        Throw New TimeoutException("The dialog did not close.")
    End Sub

    ''' <summary>
    ''' Clicks the button on its form's thread without waiting, as a click may open a message box.
    ''' </summary>
    Friend Sub Click(ByVal Button As Button)
        Button.BeginInvoke(New Action(AddressOf Button.PerformClick))
    End Sub

    ''' <summary>
    ''' Waits for a message box, answers it with the button captioned Reply ("Yes" or "No") and
    ''' returns its title.
    ''' </summary>
    Friend Function Answer(ByVal Reply As String) As String
        Dim box As Form = WaitForForm("MessageBoxForm")
        Click(box.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = Reply))
        Return box.Text
    End Function

    ''' <summary>
    ''' Closes what a failed test left open until nothing is: a dialog with edits then asks, and
    ''' the next pass closes that box.
    ''' </summary>
    Friend Sub CloseAll()
        For i As Integer = 1 To 50
            Dim open As Form() = OpenForms()
            If open.Length = 0 Then Return
            For Each f As Form In open
                f.BeginInvoke(New Action(AddressOf f.Close))
            Next
            Thread.Sleep(200)
        Next
    End Sub

End Module
