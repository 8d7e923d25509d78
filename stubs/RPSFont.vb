Option Strict Off
Option Explicit On
' Stand-in for the RPSFont library, which can't be had here: the font is the one that
' GlobalSettings.ini names (FontName, FontSize).

Namespace RPSFont

    Public Class clsFont

        Public Sub SetFont(ByVal Controls As System.Windows.Forms.Control.ControlCollection)
            Dim settings As Dictionary(Of String, String) = SettingsFile.Read("GlobalSettings.ini")
            For Each oControl As System.Windows.Forms.Control In Controls
                oControl.Font = New System.Drawing.Font(settings("FontName"), CSng(Val(settings("FontSize"))))
            Next
        End Sub

    End Class

End Namespace
