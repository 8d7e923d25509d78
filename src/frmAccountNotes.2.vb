' Edits the notes text for one panel. Display loads the text through GetAccountNotes and shows the
' form. Typing marks the text dirty and enables Save, and Save writes it through SaveAccountNotes.
' Closing the window by any route offers to save unsaved edits and clears gbFirstTime, so the
' owning class builds a new form next time.
Option Strict Off
Option Explicit On
Friend Class frmAccountNotes

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shadows the module-level m_sPanelGUID. Display sets it, and Save writes under this key, so
    ''' Display must run before any save.
    ''' </summary>
    Dim m_sPanelGUID As String

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns the SaveAccountNotes result. Only 0 clears the dirty state; any other value leaves
    ''' Save enabled for another try.
    ''' </summary>
    Public Function Save() As Integer

        Save = SaveAccountNotes(m_sPanelGUID, txtAccountNotes.Text)

        If Save = 0 Then
            bIsDirty = False
            cmdSave.Enabled = False
        End If

    End Function


    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Close()

    End Sub


    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        Save()

    End Sub


    Private Sub frmAccountNotes_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        cmdOK.Text = GetMultiString(101)
        cmdCancel.Text = GetMultiString(119)
        cmdSave.Text = GetMultiString(542)

        Me.Text = GetMultiString(401)

        Dim oFont As New RPSFont.clsFont

        oFont.SetFont(Me.Controls)
    End Sub

    Public bIsDirty As Boolean

    Private Sub frmAccountNotes_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        set_top_most(Me, -1)


        ' OK, Cancel and the window's close box all end here, so this is the only prompt to save.
        If bIsDirty Then
            If MsgBox(GetMultiString(1916) & vbCrLf & GetMultiString(554), MsgBoxStyle.Critical + MsgBoxStyle.YesNo, GetMultiString(555)) = MsgBoxResult.Yes Then
                Save()
            End If
            bIsDirty = False

        End If

        gbFirstTime = False

    End Sub


    Private Sub txtAccountNotes_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAccountNotes.TextChanged
        bIsDirty = True
        cmdSave.Enabled = True
    End Sub

    Public Sub Display(ByVal sPanelGUID As String)
        Dim vResult As Object
        Dim sNotes As String

        m_sPanelGUID = sPanelGUID

        ' Assigning Text below fires TextChanged and sets bIsDirty, so both flags are reset
        ' afterwards.
        vResult = GetAccountNotes(sPanelGUID, sNotes)
        txtAccountNotes.Text = sNotes

        bIsDirty = False
        cmdSave.Enabled = False

        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        set_top_most(Me, -1)

        Me.Show()

    End Sub

End Class
