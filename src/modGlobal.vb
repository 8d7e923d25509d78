' Shared globals and helpers: Main wires up the string provider, error object and database object,
' and the other routines depend on that. set_top_most pins a form above other windows or releases
' it through the Win32 SetWindowPos call. GetAccountNotes and SaveAccountNotes read and upsert a
' panel's type-2 note in PanelNotes through DAO, and GetAccountNotes also reads the panel's type.
' Every handler reports through gErrObj (add, optionally show, log, clear) and then resumes at a
' cleanup label, so Main must have set gErrObj first.
Option Strict Off
Option Explicit On

Module modGlobal
	'**********************************************************************
	' Module:    modGlobal
	'
	' Function:
	'
	'     This module contains all the Constants and global
	'     helper functions for ISS used by other Modules
	'
	'**********************************************************************
	Public gViperObj As Object
	
	'''''''''''''''''''''''''''''''''
	'Windows function
	Public Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
	
	''' <summary>
	''' Only a State of -1 (the numeric value of True) makes the form topmost; any other value,
	''' including 1, takes the non-topmost branch.
	''' </summary>
	Public Sub set_top_most(ByRef frm As System.Windows.Forms.Form, ByRef State As Short)
		On Error GoTo ErrorHandler
		
		If State = True Then
			' -1 is HWND_TOPMOST and -2 is HWND_NOTOPMOST; the flags SWP_NOSIZE and SWP_NOMOVE
			' keep the form's size and position, so only its z-order changes.
			SetWindowPos(frm.Handle.ToInt32, -1, 0, 0, 0, 0, &H1 Or &H2)
		Else
			SetWindowPos(frm.Handle.ToInt32, -2, 0, 0, 0, 0, &H1 Or &H2)
		End If
		
SkipError: 
		On Error GoTo 0
		Exit Sub
ErrorHandler: 
		With gErrObj
			.Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "set_top_most()", , , , , gWarningLevel)
			.AddlText = ""
			.MsgBox()
			.LogError()
			.Clear()
		End With
		Resume SkipError
	End Sub
	
	Public Const mcMODULE_NAME As String = "Global.bas"
	
	Public Const APP_NAME As String = "RPS"
	
	Public gWarningLevel As Short
	
	Public gErrObj As Object
	
	Public m_sPanelGUID As String
	
	Public gString As Object
	
	Private Const TBL_PANELNOTES As String = "PanelNotes"
	Private Const TBL_PANEL As String = "Panel"
	Private Const SUCCESS As Short = 0
	
	Public Const ERR_DBRSCREATE As Integer = -2147218902
	
	''''''''''''''''''''''''''''''''
	' Signifies the first time the program is run
	Public gbFirstTime As Boolean
	
	''' <summary>
	''' Returns 0 on success, because the function value is only assigned in the handler, and
	''' otherwise returns the error number; the ByRef outputs are set to "" and 0 when no row
	''' matches.
	''' </summary>
	Public Function GetAccountNotes(ByVal sPanelGUID As String, ByRef AccountNotes As String, ByRef PanelType As Integer) As Integer
		On Error GoTo ErrorHandler
		Dim Ret As Integer
		Dim rs As DAO.Recordset
		Dim sSQL As String
		Dim db As DAO.Database
		
		Ret = OpenSecureDB(TBL_PANELNOTES, db, False)
		If Ret <> SUCCESS Then
			Err.Raise(Ret)
		End If
		
		' Single quotes are doubled so a GUID containing a quote stays inside the SQL literal,
		' e.g. a'b becomes 'a''b'.
		sSQL = "SELECT * FROM PanelNotes WHERE PanelGUID = '" & Replace(RTrim(sPanelGUID), "'", "''") & "' AND NoteTypeID = 2"
		Ret = gDbObj.CreateDynaWise(db, rs, sSQL, ssdbOpenDynaset, TBL_PANELNOTES, ssdbReadWrite)
		If Ret <> SUCCESS Then
			Err.Raise(ERR_DBRSCREATE)
		End If
		
		If rs.EOF = True Then
			AccountNotes = ""
		Else
			AccountNotes = rs.Fields("Memo").Value
		End If
		' The recordset is closed here because the same variable is reused for the Panel query.
		rs.Close()
		
		sSQL = "SELECT * FROM Panel WHERE GUID = '" & Replace(sPanelGUID, "'", "''") & "'"
		Ret = gDbObj.CreateDynaWise(db, rs, sSQL, ssdbOpenDynaset, TBL_PANEL, ssdbReadWrite)
		If Ret <> SUCCESS Then
			Err.Raise(ERR_DBRSCREATE)
		End If
		
		If rs.EOF = True Then
			PanelType = 0
		Else
			PanelType = rs.Fields("PanelType").Value
		End If
		
SkipError: 
		' Resume Next lets cleanup run even when rs or db was never opened because an earlier step
		' failed.
		On Error Resume Next
		rs.Close()
		db.Close()
		On Error GoTo 0
		Exit Function
ErrorHandler: 
		GetAccountNotes = Err.Number
		With gErrObj
			.Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "GetAccountNotes()", , , , , gWarningLevel)
			.AddlText = ""
			.MsgBox()
			.LogError()
			.Clear()
		End With
		Resume SkipError
	End Function
	
	
	Public Function SaveAccountNotes(ByVal sPanelGUID As String, ByVal AccountNotes As String) As Integer
		On Error GoTo ErrorHandler
		Dim db As DAO.Database
		Dim Ret As Integer
		Dim rs As DAO.Recordset
		Dim sSQL As String
		
		Ret = OpenSecureDB(TBL_PANELNOTES, db, False)
		If Ret <> SUCCESS Then
			Err.Raise(Ret)
		End If
		
		sSQL = "SELECT * FROM PanelNotes WHERE PanelGUID = '" & Replace(RTrim(sPanelGUID), "'", "''") & "' AND NoteTypeID = 2"
		Ret = gDbObj.CreateDynaWise(db, rs, sSQL, ssdbOpenDynaset, TBL_PANELNOTES, ssdbReadWrite)
		If Ret <> SUCCESS Then
			Err.Raise(ERR_DBRSCREATE)
		End If
		
		' With no existing note a row is added; otherwise the first matching row is edited, so
		' saving replaces the note instead of adding another.
		If rs.RecordCount = 0 Then
			
			rs.AddNew()
		Else
			
			rs.Edit()
		End If
		
		rs.Fields("PanelGUID").Value = sPanelGUID
		rs.Fields("NoteTypeID").Value = 2
		rs.Fields("NoteHeader").Value = "Panel Note"
		rs.Fields("Memo").Value = AccountNotes
		rs.Update()
		
		' Set only after Update succeeds; a failure anywhere above returns the error number
		' instead.
		SaveAccountNotes = SUCCESS
SkipError: 
		On Error Resume Next
		rs.Close()
		db.Close()
		On Error GoTo 0
		Exit Function
ErrorHandler: 
		SaveAccountNotes = Err.Number
		With gErrObj
			.Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "SaveAccountNotes", , , , , gWarningLevel)
			.AddlText = ""
			.MsgBox()
			.LogError()
			.Clear()
		End With
		Resume SkipError
	End Function
	
	Public Sub Main()
		
		' Setup Globals
		gString = New NET_MultiString.clsMultiString
		
		' Default warning level
		gWarningLevel = 5
		' Initialize error handler
		gErrObj = CreateObject("ErrorObject.clsErrorObject")
		' The handler is armed only after this line, so a failure during setup is not caught by
		' it.
		InitDbObj()
		
		On Error GoTo ErrorHandler
SkipError: 
		On Error GoTo 0
		Exit Sub
ErrorHandler: 
		MsgBox(Err.Description)
		Resume SkipError
	End Sub
	
	Public Function GetMultiString(ByVal Index As Short) As String
		On Error GoTo ErrorHandler
		
		' The provider is created on demand so this works even if Main has not run.
		If gString Is Nothing Then
			gString = New NET_MultiString.clsMultiString
		End If
		
		If Not gString Is Nothing Then
			GetMultiString = gString.GetMultiStringBASE(Index)
		End If
		
SkipError: 
		On Error GoTo 0
		Exit Function
ErrorHandler: 
		' Unlike the other handlers this one only logs without a message box, and the function
		' returns an empty value.
		With gErrObj
			.Add(Err.Number, , , , Today, TimeOfDay, , mcMODULE_NAME, "GetMultiString()", , , , , gWarningLevel)
			.AddlText = ""
			.LogError()
		End With
		Resume SkipError
	End Function
	
End Module
