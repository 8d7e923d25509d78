Option Strict Off
Option Explicit On
' Stand-in for the ErrorObject COM server, which can't be had here: it keeps the error that Add
' was given, shows it in a message box and appends it as a line to ErrorObject.log beside the
' program. CreateObject("ErrorObject.clsErrorObject") finds it by its ProgId.

Namespace ErrorObject

    <System.Runtime.InteropServices.ProgId("ErrorObject.clsErrorObject")>
    Public Class clsErrorObject

        Public AddlText As String = ""
        Private m_Number As Integer
        Private m_Description As String = ""
        Private m_When As String = ""
        Private m_Module As String = ""
        Private m_Procedure As String = ""
        Private m_Level As Short

        ''' <summary>
        ''' The callers pass the number, date, time, module, procedure and level; a missing
        ''' description is the runtime's text for the number.
        ''' </summary>
        Public Sub Add(Optional ByVal Number As Integer = 0, Optional ByVal Description As String = "", Optional ByVal Source As String = "",
                       Optional ByVal HelpContext As Object = Nothing, Optional ByVal ErrDate As Object = Nothing, Optional ByVal ErrTime As Object = Nothing,
                       Optional ByVal UserName As String = "", Optional ByVal ModuleName As String = "", Optional ByVal ProcedureName As String = "",
                       Optional ByVal LineNumber As Object = Nothing, Optional ByVal SQL As String = "", Optional ByVal TableName As String = "",
                       Optional ByVal Extra As Object = Nothing, Optional ByVal Level As Short = 0)
            m_Number = Number
            m_Description = If(Description = "", ErrorToString(Number), Description)
            m_When = Format(ErrDate, "yyyy-MM-dd") & " " & Format(ErrTime, "HH:mm:ss")
            m_Module = ModuleName
            m_Procedure = ProcedureName
            m_Level = Level
        End Sub

        Public Sub MsgBox()
            Microsoft.VisualBasic.MsgBox("Error " & m_Number & ": " & m_Description & vbNewLine & m_Module & " " & m_Procedure & vbNewLine & AddlText, MsgBoxStyle.Critical, "Error")
        End Sub

        Public Sub LogError()
            System.IO.File.AppendAllText(System.IO.Path.Combine(SettingsFile.Folder, "ErrorObject.log"),
                String.Join(vbTab, m_When, m_Module, m_Procedure, m_Number, m_Description, "level " & m_Level, AddlText) & vbNewLine)
        End Sub

        Public Sub Clear()
            m_Number = 0
            m_Description = ""
            m_When = ""
            m_Module = ""
            m_Procedure = ""
            m_Level = 0
            AddlText = ""
        End Sub

    End Class

End Namespace
