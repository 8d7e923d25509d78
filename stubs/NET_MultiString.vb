Option Strict Off
Option Explicit On
' Stand-in for the NET_MultiString string table library, which can't be had here: the texts
' come from MultiString.txt beside the program, one "index=text" a line.

Namespace NET_MultiString

    Public Class clsMultiString

        Public Function GetMultiStringBASE(ByVal Index As Short) As String
            Return SettingsFile.Read("MultiString.txt")(CStr(Index))
        End Function

    End Class

End Namespace
