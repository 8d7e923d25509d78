Option Strict Off
Option Explicit On
Imports AccountNotes
Imports Xunit

''' <summary>
''' A failing database step reaches the error object, and the routine returns its number.
''' </summary>
Public Class ErrorTests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test starts with an empty call list.
    ''' </summary>
    Private ReadOnly m_Errors As New RecordingErrorObject

    ''' <summary>
    ''' gErrObj is set after Main, so the recording object is the one the library reports to.
    ''' </summary>
    Public Sub New()
        Main()
        gErrObj = m_Errors
    End Sub

    <Fact>
    Public Sub FailingDatabaseStepsAreReportedAndTheEditsStayUnsaved()
        Dim sNotes As String = Nothing
        ' With no file, opening fails as file not found, error 53.
        IO.File.Delete(DatabasePath)
        Assert.Equal(53, GetAccountNotes("P1", sNotes, 0))
        ' OpenSecureDB logs and clears without a box; GetAccountNotes then reports the same number
        ' and shows it.
        Assert.Equal({"Add 53 modDbObj OpenSecureDB()", "LogError", "Clear", "Add 53 Global.bas GetAccountNotes()", "MsgBox", "LogError", "Clear"}, m_Errors.Calls)

        Using dialog As New frmAccountNotes
            dialog.txtAccountNotes.Text = "edited"
            ' A failed save returns the number and leaves the edits pending.
            Assert.Equal(53, dialog.Save())
            Assert.True(dialog.bIsDirty And dialog.cmdSave.Enabled)
        End Using

        ' A database without the tables: the recordset can't be made.
        IO.File.WriteAllBytes(DatabasePath, {})
        m_Errors.Calls.Clear()
        ' The empty file opens, so only GetAccountNotes reports.
        Assert.Equal(ERR_DBRSCREATE, GetAccountNotes("P1", sNotes, 0))
        Assert.Equal({"Add " & ERR_DBRSCREATE & " Global.bas GetAccountNotes()", "MsgBox", "LogError", "Clear"}, m_Errors.Calls)
    End Sub

    <Fact>
    Public Sub ANoteWithoutAPanelRowIsReadWithPanelType0()
        MakeDatabase("INSERT INTO PanelNotes VALUES ('P9', 2, 'Panel Note', 'Orphan');")
        Dim sNotes As String = Nothing
        Dim lPanelType As Integer = -1

        ' lPanelType starts at -1, so the 0 shows that it was written.
        Assert.Equal(0, GetAccountNotes("P9", sNotes, lPanelType))
        Assert.Equal({"Orphan", "0"}, {sNotes, lPanelType.ToString()})
        Assert.Empty(m_Errors.Calls)
    End Sub

End Class
