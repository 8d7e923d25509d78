' Shows one panel's account notes in a modal dialog, tracks unsaved edits and writes them back.
' Display loads the notes for the given panel GUID, clears the dirty state, picks a help file from
' the returned ID and blocks in ShowDialog until the form closes. Typing sets bIsDirty and enables
' Save, and Save clears both only when the store call returns 0. On closing, a dirty form asks
' whether to save, then clears the shared open flag so clsAccountNotes.Initialize can open the
' dialog again.
Option Strict Off
Option Explicit On
Imports RAMV.GlobalSettings
Imports RPSFont

Friend Class frmAccountNotes
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' clsAccountNotes.Terminate reads and clears this from another thread, and it prompts to save
    ''' only while this is True.
    ''' </summary>
    Public bIsDirty As Boolean
	
	Private m_sPanelGUID As String
	
	
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
	
	Public Function Save() As Integer
		
		Save = SaveAccountNotes(m_sPanelGUID, Me.txtAccountNotes.Text)
		' A nonzero result leaves the form dirty and Save enabled, so the close prompt still
		' offers to save.
		If Save = 0 Then
			bIsDirty = False
			Me.cmdSave.Enabled = False
		End If
		
	End Function
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Me.Close()
	End Sub
	
	Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		Save()
	End Sub
	
	Private Sub frmAccountNotes_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' set control text from multistring
        Me.cmdOK.Text = GetMultiString(101)  '&Ok
        Me.cmdCancel.Text = GetMultiString(119)  '&Cancel
        Me.cmdSave.Text = GetMultiString(542)  '&Save
        Me.Text = GetMultiString(401)  'Account Notes

        ' set control font using font specified in control database
        Dim oFont As New RPSFont.clsFont
        oFont.SetFont(Me.Controls)

    End Sub

	Private Sub frmAccountNotes_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Dim Result As MsgBoxResult
		set_top_most(Me, True)
		If bIsDirty Then
			Result = MsgBox(GetMultiString(1916) & vbNewLine & GetMultiString(554), MsgBoxStyle.YesNo + MsgBoxStyle.Critical, GetMultiString(555))
			If Result = MsgBoxResult.Yes Then
				Save()
			End If
			' Cleared whether the user declines or the save fails, so the prompt is not shown
			' again for this form.
			bIsDirty = False
		End If
		gbFirstTime = False
		' Without this reset, later calls to Initialize would never open the dialog again.
		clsAccountNotes.bAccountNotesAlreadyOpen = False
	End Sub
	
	Private Sub txtAccountNotes_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAccountNotes.TextChanged
		bIsDirty = True
		Me.cmdSave.Enabled = True
	End Sub
	
	Public Sub Display(ByVal sPanelGUID As String)
		
        Dim sNotes As String
        Dim lID As Integer

		m_sPanelGUID = sPanelGUID
		
		GetAccountNotes(sPanelGUID, sNotes, lID)
		Me.txtAccountNotes.Text = sNotes
		' Assigning the text above raises TextChanged, which marks the form dirty, so the flag and
		' Save button are reset after it.
		bIsDirty = False
        Me.cmdSave.Enabled = False
		Me.WindowState = FormWindowState.Normal

		set_top_most(Me, True)
		Dim hlp As New HelpProvider
		' Only these IDs get a help file, and any other ID leaves the form without F1 help.
		If lID = 79 Or lID = 80 Or lID = 81 Or lID = 74 Or lID = 75 Or lID = 76 Or lID = 82 Then
            hlp.HelpNamespace = CGlobalSettings.GetFolderValue(7) & "\US1B_1033.chm"
			hlp.SetHelpNavigator(Me, HelpNavigator.Topic)
			hlp.SetHelpKeyword(Me, "481.html")
		ElseIf lID = 77 Or lID = 78 Then 
            hlp.HelpNamespace = CGlobalSettings.GetFolderValue(7) & "\US1A_1033.chm"
			hlp.SetHelpNavigator(Me, HelpNavigator.Topic)
			hlp.SetHelpKeyword(Me, "481.html")
        ElseIf lID = 83 Then
            hlp.HelpNamespace = CGlobalSettings.GetFolderValue(7) & "\B465_V2_1033.chm"
            hlp.SetHelpNavigator(Me, HelpNavigator.Topic)
            hlp.SetHelpKeyword(Me, "481.html")
        End If

        ' Runs modally on the calling thread, so Display returns only after the form has closed.
        ShowDialog()
		
	End Sub
	
	Public Sub CloseAccountNotes()
		Dim oPanel As Object
		On Error GoTo EH
		If oPanel Is Nothing = False Then
			oPanel.Terminate(GetMultiString(1916) & vbNewLine & GetMultiString(554), GetMultiString(555))
			oPanel = Nothing
		End If

ExitHere:
		On Error Resume Next
		Exit Sub

EH:
		With gErrObj
			.Add(Err.Number, , , , Today, TimeOfDay, , "Global.bas", "CloseAccountNotes()", , , , , 0)
			.AddlText = ""
			.MsgBox()
			.LogError()
			.Clear()
		End With
		Resume ExitHere
		Resume

    End Sub
End Class
