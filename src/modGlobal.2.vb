' Holds program-wide state shared by the notes class and form. Main sets the warning level,
' creates the COM error object by ProgID, then calls InitDbObj.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Module modGlobal

	Public gViperObj As Object 'pointer to ErrorObject for VB6
	
	Public Const mcMODULE_NAME As String = "Global.bas"
	Public Const APP_NAME As String = "RPS"

    Public gWarningLevel As Short
	Public gErrObj As Object
	Public m_sPanelGUID As String
	Public gString As Object

    Private Const TBL_PANELNOTES As String = "PanelNotes"

    Private Const SUCCESS As Short = 0
    Public Const ERR_DBRSCREATE As Integer = &H80040A2A

    ''' <summary>
    ''' False until the notes form is first shown; the form sets it back to False when it closes.
    ''' </summary>
    Public gbFirstTime As Boolean

    Public Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer


    Public Sub Main()

        gWarningLevel = 5


        gErrObj = CreateObject("ErrorObject.clsErrorObject")

        InitDbObj()
        Try

        Catch exErr As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

End Module
