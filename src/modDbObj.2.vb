Option Strict Off
Option Explicit On
Module modDbObj
	
	

	Private Const mcMODULE_NAME As String = "modDbObj"
    Private Const SUCCESS As Short = 0

    Public Const DB_STRING_1 As String = "<DB_PASSWORD_1>" ' to be used for all databases.
    Public Const DB_STRING_2 As String = "'" & vbCrLf & Chr(3) & "<DB_PASSWORD_2>" & Chr(2) & "'"

    Private DB_USER_NAME As String ' network only: user name sent into db initialization module from somewhere and used to initialize dblistclass. 
    Private DB_USER_PWD As String  ' network only: user password sent into db initialization module from somewhere and used to initialize dblistclass.

    Private mDListLocal As String  ' locally, each user has a registry value for the directory that holds the local data for that user. This variable can be stored in the user's registry.
    Private mDListNet As String ' for the network version, the dbObj.dll is created with a db Alias name, which resolves to the shared folder that holds all of the user data. This variable can also be passed so that it can be stored in the user's registry.
    Public gDbObj As dbObj.clsDListClass ' The initialization class used to set all globals: gDB, gDBA, gDBU, gdbp.

    '   Revised modDbObj module with brand new initialization procedures

    ' Local variable names now match their corresponding global names.

    'CONSTANTS TO BE USED WITH VB APPLICATIONS USING VSAMS
    ' OR INFORMIX
    ' THESE CONSTANTS EFFECT HOW VSAM OR INFORMIX OPENS DATABASE
    ' RE-OPENS THE DATABASE ( THE DATABASES )
    ' INITALIZES THE PARAMETERS FOR THE DATABASE OR DATABASES
    ' AND RESETS DATA BUFFERS FOR READING DATABASE RECORDS
    Public Const ssdbOpenTable As Short = 1
    ''' <summary>
    ''' The open types 1, 2 and 4 use the same values as ssdbDenyWrite, ssdbDenyRead and
    ''' ssdbReadOnly. A type and its options must go in separate arguments and must never be
    ''' combined into one value with Or.
    ''' </summary>
    Public Const ssdbOpenDynaset As Short = 2
    Public Const ssdbOpenSnapshot As Short = 4
    ''' <summary>
    ''' Each option below is a single bit, and options are combined with Or. For example,
    ''' ssdbDenyWrite Or ssdbReadOnly = &amp;H5. ssdbReadWrite is 0, so it adds nothing to a
    ''' combination and only means that no other flag is set.
    ''' </summary>
    Public Const ssdbReadWrite As Short = &H0s
    Public Const ssdbAppendOnly As Short = &H8s
    Public Const ssdbConsistent As Short = &H20
    Public Const ssdbDenyRead As Short = &H2s
    Public Const ssdbDenyWrite As Short = &H1s
    Public Const ssdbExecDirect As Short = &H800s
    Public Const ssdbFailOnError As Short = &H80s
    Public Const ssdbForwardOnly As Short = &H100
    Public Const ssdbInconsistent As Short = &H10
    Public Const ssdbReadOnly As Short = &H4
    Public Const ssdbRunAsync As Short = &H400
    Public Const ssdbSeeChanges As Short = &H200
    Public Const ssdbSQLPassThrough As Short = &H40

    Public Const NO_ACTION As Short = 0 ' DBSetErrorAction
    Public Const RETRY_CANCEL As Short = 2 ' DBSetErrorAction

    Public DB_STRING As String ' DB Alias. Used by ADODB.Connection object to initialize all other global variables, since it is early bound to this item.


End Module
