Option Strict Off
Option Explicit On
Imports AccountNotes
Imports Xunit

''' <summary>
''' The dialog as the host runs it: clsAccountNotes.Initialize opens the dialog on its own thread,
''' and the tests work it there.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit disposes the class after each test, so CloseAll closes whatever a failing test left
    ''' open before the next test builds its database.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
    End Sub

    ''' <summary>
    ''' Opens the dialog on P1's note "Hello" and changes the text to "edited".
    ''' </summary>
    Private Function OpenWithEdits(ByVal Notes As clsAccountNotes) As frmAccountNotes
        ' P1 has one note of type 2, so the dialog opens on "Hello", and the edit below makes it
        ' dirty.
        MakeDatabase("INSERT INTO Panel VALUES ('P1', 79); INSERT INTO PanelNotes VALUES ('P1', 2, 'Panel Note', 'Hello');")
        Notes.Initialize("P1")
        Dim dialog As frmAccountNotes = WaitForDialog()
        ' The controls belong to the dialog's thread, so every read and change goes through
        ' Invoke.
        dialog.Invoke(Sub() dialog.txtAccountNotes.Text = "edited")
        Return dialog
    End Function

    <Fact>
    Public Sub OpenShowsTheType2NoteWithCaptionsFromTheStringTable()
        ' The type 1 note is there to show that it is not the one displayed.
        MakeDatabase("INSERT INTO Panel VALUES ('P1', 79); INSERT INTO PanelNotes VALUES ('P1', 1, 'Other', 'not this one'), ('P1', 2, 'Panel Note', 'Hello');")
        Call New clsAccountNotes().Initialize("P1")
        Dim dialog As frmAccountNotes = WaitForDialog()

        ' Save starts disabled because nothing has been edited yet.
        Assert.Equal({"Hello", "&OK", "&Cancel", "&Save", "Account Notes", "False"},
                     dialog.Invoke(Function() New String() {dialog.txtAccountNotes.Text, dialog.cmdOK.Text, dialog.cmdCancel.Text, dialog.cmdSave.Text, dialog.Text, dialog.cmdSave.Enabled.ToString()}))
        Click(dialog.cmdCancel)
        WaitForClose()
    End Sub

    <Fact>
    Public Sub SaveAddsTheNoteThenUpdatesIt()
        MakeDatabase("INSERT INTO Panel VALUES ('P2', 77);")
        Dim notes As New clsAccountNotes
        notes.Initialize("P2")
        Dim dialog As frmAccountNotes = WaitForDialog()

        dialog.Invoke(Sub() dialog.txtAccountNotes.Text = "First")
        Assert.True(dialog.Invoke(Function() dialog.cmdSave.Enabled))
        ' Invoke waits for the click to finish, so PanelNotes reads the table after the save;
        ' Click would return at once.
        dialog.Invoke(Sub() dialog.cmdSave.PerformClick())
        ' P2 had no note, so the first save inserts a type 2 row.
        Assert.Equal({"P2|2|Panel Note|First"}, PanelNotes())
        Assert.False(dialog.Invoke(Function() dialog.cmdSave.Enabled))
        dialog.Invoke(Sub() dialog.txtAccountNotes.Text = "Second")
        dialog.Invoke(Sub() dialog.cmdSave.PerformClick())
        ' The second save changes that row rather than adding another.
        Assert.Equal({"P2|2|Panel Note|Second"}, PanelNotes())

        Click(dialog.cmdOK)
        WaitForClose()
        ' Opening again reads back what was saved.
        notes.Initialize("P2")
        dialog = WaitForDialog()
        Assert.Equal("Second", dialog.Invoke(Function() dialog.txtAccountNotes.Text))
        Click(dialog.cmdOK)
        WaitForClose()
    End Sub

    <Theory>
    <InlineData("Yes", "edited")>
    <InlineData("No", "Hello")>
    Public Sub ClosingWithEditsAsksAndYesSavesNoDiscards(ByVal Reply As String, ByVal Saved As String)
        ' OK with edits asks first; Yes must save "edited", and No must keep "Hello".
        Click(OpenWithEdits(New clsAccountNotes).cmdOK)
        Assert.Equal("Account Notes", Answer(Reply))
        WaitForClose()
        Assert.Equal({"P1|2|Panel Note|" & Saved}, PanelNotes())
    End Sub

    <Fact>
    Public Sub OneDialogAtATimeAndAgainOnceClosed()
        MakeDatabase("INSERT INTO Panel VALUES ('P1', 79), ('P2', 77); INSERT INTO PanelNotes VALUES ('P1', 2, 'Panel Note', 'Hello');")
        Dim notes As New clsAccountNotes
        notes.Initialize("P1")
        Dim dialog As frmAccountNotes = WaitForDialog()

        notes.Initialize("P2")
        ' The pause gives a second dialog time to appear before the forms are counted.
        Threading.Thread.Sleep(1000)
        Assert.Single(OpenForms())
        Assert.Equal("Hello", dialog.Invoke(Function() dialog.txtAccountNotes.Text))
        notes.Terminate()
        WaitForClose()

        notes.Initialize("P2")
        dialog = WaitForDialog()
        ' P2 has no note, so the dialog opens empty.
        Assert.Equal("", dialog.Invoke(Function() dialog.txtAccountNotes.Text))
        notes.Terminate()
        WaitForClose()
    End Sub

    <Theory>
    <InlineData("Yes", "edited")>
    <InlineData("No", "Hello")>
    Public Sub TerminateWithEditsAsksOnceAndYesSavesNoDiscards(ByVal Reply As String, ByVal Saved As String)
        Dim notes As New clsAccountNotes
        OpenWithEdits(notes)

        ' Terminate waits until the question is answered, so it runs on a pool thread while this
        ' one answers; the 10 s Wait bounds it.
        Dim host As Task = Task.Run(AddressOf notes.Terminate)
        Assert.Equal("Account Notes", Answer(Reply))
        Assert.True(host.Wait(10000))
        ' A second question would hold FormClosed before it clears the open flag.
        WaitForClose()
        Assert.Equal({"P1|2|Panel Note|" & Saved}, PanelNotes())
    End Sub

    <Fact>
    Public Sub TerminateRightAfterOpeningOrAfterTheUserClosedTheDialogEndsQuietly()
        MakeDatabase("INSERT INTO Panel VALUES ('P1', 79);")
        Dim notes As New clsAccountNotes
        ' Terminate just after Initialize, with nothing edited, closes the dialog without asking.
        notes.Initialize("P1")
        notes.Terminate()
        WaitForClose()

        notes.Initialize("P1")
        Click(WaitForDialog().cmdOK)
        WaitForClose()

        ' Nothing is open now, so Terminate has nothing to close and shows nothing.
        notes.Terminate()
        Assert.Empty(OpenForms())
    End Sub

End Class
