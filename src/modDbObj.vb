Option Strict Off
Option Explicit On

''' <summary>
''' This module holds the database option constants and a text substitution helper.
''' </summary>
Module modDbObj

    ': *** CONSTANTS RELATED TO THE DATABASE OBJECT ******************************
    Private Const mcMODULE_NAME As String = "modDbObj" ' * Name of this module for error logging purposes

    Private Const SUCCESS As Short = 0

    Public Const DB_STRING_1 As String = "<db-password>" ': This is the password that must appear in the INI file
    Public Const DB_STRING_2 As String = "'" & vbCrLf & Chr(3) & "<db-password>" & Chr(2) & "'"

    Private DB_USER_NAME As String ': The username/password for Oracle database connectivity.
    Private DB_USER_PWD As String
    Private mDListLocal As String ': The name of the local database from Glsetup.isc
    Private mDListNet As String ': The name of the network database from Glsetup.isc
    Public gDbObj As dbObj.clsDListClass ' The initialization class used to set all globals: gDB, gDBA, gDBU, gdbp.

    Public DB_STRING As String

    ' methods for OpenRecordset option
    Public Const ssdbOpenTable As Short = 1 '"Return the entire table(s) contents. See SQLTables or SQLColumns to get the schema."
    Public Const ssdbOpenDynaset As Short = 2 '"Return a dynaset-type Recordset."
    Public Const ssdbOpenSnapshot As Short = 4 '(default) "Return a snapshot-type Recordset. Static, read-only, forward scrolling Recordset."
    ' combine options with "or", e.g. append option with dynaset option
    Public Const ssdbReadWrite As Short = 0 '(default) "You can view and change data in the table. This applies to a Dynaset only. The snapshot type Recordset is read-only."
    Public Const ssdbAppendOnly As Short = 8 '"You can only add new records."
    Public Const ssdbConsistent As Short = 32 '"Set the Recordset's LockEdits property to False. Other users can edit the data."
    ''' <summary>
    ''' Several option values equal the open type values: DenyWrite and OpenTable are 1, DenyRead
    ''' and OpenDynaset are 2, ReadOnly and OpenSnapshot are 4. Once combined into one number, a
    ''' type and an option cannot be told apart.
    ''' </summary>
    Public Const ssdbDenyRead As Short = 2 '"Other users cannot read data."
    Public Const ssdbDenyWrite As Short = 1 '"Other users cannot modify data."
    ''' <summary>
    ''' Every flag fits in a Short; the largest is 2048.
    ''' </summary>
    Public Const ssdbExecDirect As Short = 2048 '"This is named in ODBC as SQL_ODBC_DIRECT."
    Public Const ssdbFailOnError As Short = 128 '"Roll back the transaction (and don't return the Recordset) if an error occurs during execution."
    ' forward-only presently not supported
    Public Const ssdbForwardOnly As Short = 256 '"The Recordset will be forward-only."
    Public Const ssdbInconsistent As Short = 16 '(default "Set the Recordset's LockEdits property to True. This locks the current record as soon as a field is edited and releases the record when the Update method is called."
    Public Const ssdbReadOnly As Short = 4 '"You cannot change data in the Recordset."
    Public Const ssdbRunAsync As Short = 1024 '"This is named in ODBC as SQL_ASYNC_ENABLE. At present, this option is not supported by Microsoft JET, the underlying database engine."
    Public Const ssdbSeeChanges As Short = 512 '"An error occurs if a user or another Recordset tries to change a record in a table that you are editing in a dynaset-type Recordset. You have this feature by default in dBASE, FoxPro and Paradox via the JET engine."
    Public Const ssdbSQLPassThrough As Short = 64 '"Pass the SQL statement directly to the server."
    '/*****************************************************************************/

    Public Const NO_ACTION As Short = 0

    ': *** CONSTANTS RELATED TO SQL DEADLOCKS ************************************
    Public Const RETRY_CANCEL As Short = 2
    '/*****************************************************************************/

    ''' <summary>
    ''' Main calls this before any notes are read: the local database is Local.mdb in folder 3 of
    ''' the global settings.
    ''' </summary>
    Public Sub InitDbObj()
        gDbObj = New dbObj.clsDListClass
        mDListLocal = System.IO.Path.Combine(RAMV.GlobalSettings.CGlobalSettings.GetFolderValue(3), "Local.mdb")
    End Sub

    ''' <summary>
    ''' Opens the local database with the password DB_STRING_1. Returns 0 or the error number; an
    ''' error is logged without a message box, and the caller's handler shows it.
    ''' </summary>
    Public Function OpenSecureDB(ByVal Table As String, ByRef db As DAO.Database, ByVal bReadOnly As Boolean) As Integer
        On Error GoTo EH

        db = DAODBEngine_definst.OpenDatabase(mDListLocal, False, bReadOnly, ";PWD=" & DB_STRING_1)
        OpenSecureDB = SUCCESS

    ExitHere:
        On Error Resume Next
        Exit Function

    EH:
        OpenSecureDB = Err.Number
        With gErrObj
            .Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "OpenSecureDB()", , , , , gWarningLevel)
            .AddlText = mDListLocal
            .LogError()
            .Clear()
        End With
        Resume ExitHere

    End Function

    Private Function ReplaceVariable( _
        ByVal Text As String, _
        ByVal VariableName As String, _
        ByVal VariableValue As String _
        ) As String

        ': Replaces the variables in the Text with
        ': the actual data: e.g. VariableName = "dbPrimary" is replaced with the
        ': value in VariableValue = "dbLocal"
        Dim strFirst As String
        Dim strSecond As String
        Dim strValue As String
        ' nPosition is a Short. A match starting past position 32767 overflows it and goes to the
        ' handler, which returns Text unchanged.
        Dim nPosition As Short

        On Error GoTo EH

        strValue = Text

        ' Each pass searches from the start again, so every occurrence is replaced. For example,
        ' "a=%x%;b=%x%" with x and "1" becomes "a=1;b=1".
        Do
            nPosition = InStr(strValue, "%" & VariableName & "%")
            If nPosition > 0 Then
                strFirst = Mid(strValue, 1, nPosition - 1)
                ' The +2 skips the two percent signs. For "a%x%b", nPosition is 2 and Len is 1, so
                ' the remainder starts at 5, giving "b".
                strSecond = Mid(strValue, nPosition + Len(VariableName) + 2)
                strValue = strFirst & VariableValue & strSecond
            End If
        Loop While nPosition > 0

        ReplaceVariable = strValue

    ExitHere:
        On Error Resume Next
        Exit Function

    EH:
        ' On any error the original Text is returned rather than a partly replaced string. The
        ' error is logged at gWarningLevel without showing a message box.
        ReplaceVariable = Text
        With gErrObj
            .Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "ReplaceVariable()", , , , , gWarningLevel)
            .AddlText = ""
            .LogError()
            .Clear()
        End With
        Resume ExitHere
        Resume

    End Function

End Module
