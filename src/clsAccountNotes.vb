Option Strict Off
Option Explicit On

Imports RAMV.GlobalSettings
Imports System.Threading
Imports RPSFont
Imports System.Runtime.InteropServices

<ProgId("clsAccountNotes_NET.clsAccountNotes")> _
Public Class clsAccountNotes

#Region "Members"
    Private m_oForm As frmAccountNotes
    Public Shared bAccountNotesAlreadyOpen As Boolean = False
    Private m_oShown As ManualResetEvent ' set once the dialog that Initialize opened is shown
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Only one dialog may be open at a time. The shared flag is set here and cleared only in the
    ''' form's FormClosed handler, so a second call while the dialog is open does nothing.
    ''' </summary>
    Public Sub Initialize(ByRef nValues As Object)
        If Not bAccountNotesAlreadyOpen Then
            m_oShown = New ManualResetEvent(False)
            Dim t As New Thread(AddressOf ShowAccountNotes)
            t.Start(nValues)
            bAccountNotesAlreadyOpen = True
        End If
    End Sub

    ''' <summary>
    ''' This runs on the new thread. nValues must be the panel GUID string, and Display blocks this
    ''' thread until the form closes.
    ''' </summary>
    Public Sub ShowAccountNotes(ByVal nValues As Object)
        Main()
        m_sPanelGUID = nValues
        m_oForm = New frmAccountNotes
        AddHandler m_oForm.Shown, Sub() m_oShown.Set()
        m_oForm.Display(m_sPanelGUID)
    End Sub

    Public Sub Terminate()
        ' A Terminate right after Initialize waits for the dialog's thread to show it.
        If m_oShown IsNot Nothing Then m_oShown.WaitOne()
        If m_oForm Is Nothing = False Then
            If Not m_oForm.bIsDirty Then
                CloseForm()
                Exit Sub
            End If


            'prompt user
            Dim iRet As MsgBoxResult
            iRet = MsgBox(GetMultiString(1916) & vbNewLine & GetMultiString(554), MsgBoxStyle.YesNo + MsgBoxStyle.SystemModal, GetMultiString(555))
            If iRet = MsgBoxResult.Yes Then
                m_oForm.Invoke(New Func(Of Integer)(AddressOf m_oForm.Save))
            Else
                ' Clearing the flag on No stops FormClosed from asking the same question a second
                ' time.
                m_oForm.bIsDirty = False
            End If
            CloseForm()
        End If
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Under Mono, Close from another thread is only posted and a Dispose right after it hangs the
    ''' dialog's thread, so the open dialog is closed on its own thread. Once the user has closed it,
    ''' its handle is gone and only Dispose is left to do.
    ''' </summary>
    Private Sub CloseForm()
        If m_oForm.IsHandleCreated Then m_oForm.Invoke(New MethodInvoker(AddressOf m_oForm.Close))
        m_oForm.Dispose()
    End Sub
#End Region


End Class
