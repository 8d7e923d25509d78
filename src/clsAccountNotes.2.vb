' Builds and shows the notes form on the first Initialize call, then restores and refocuses that
' same form on later calls.
Option Strict Off
Option Explicit On
<System.Runtime.InteropServices.ProgId("clsAccountNotes_NET.clsAccountNotes")> Public Class clsAccountNotes
	Dim m_oForm As frmAccountNotes
	Public Sub Initialize(ByRef nValues As Object)
		' The form's FormClosed handler resets this flag.
		If gbFirstTime = False Then
			Call Main()
			
			m_sPanelGUID = nValues
			
			m_oForm = New frmAccountNotes
			m_oForm.Display((m_sPanelGUID))
			gbFirstTime = True
		Else
			m_oForm.WindowState = System.Windows.Forms.FormWindowState.Normal
			m_oForm.Focus()
			m_oForm.Show()
			
		End If
	End Sub
	
	Public Sub Terminate()
		m_oForm.Close()
	End Sub
End Class
