Option Strict Off
Option Explicit On
' Stand-in for the RAMV.GlobalSettings library, which can't be had here: its values come from
' GlobalSettings.ini beside the program.

Namespace RAMV.GlobalSettings

    Public Class CGlobalSettings

        ''' <summary>
        ''' The setting Folder&lt;n&gt;; a relative folder is taken from the settings file's folder.
        ''' </summary>
        Public Shared Function GetFolderValue(ByVal Folder As Integer) As String
            Return System.IO.Path.GetFullPath(System.IO.Path.Combine(SettingsFile.Folder, SettingsFile.Read("GlobalSettings.ini")("Folder" & Folder)))
        End Function

    End Class

End Namespace
