Option Strict Off
Option Explicit On
Imports System.IO

''' <summary>
''' Reads the plain "key=value" files that the stand-ins keep beside the program's assemblies.
''' </summary>
Friend Module SettingsFile

    Friend ReadOnly Property Folder As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    ''' <summary>
    ''' Lines starting with ";" are comments.
    ''' </summary>
    Friend Function Read(ByVal FileName As String) As Dictionary(Of String, String)
        Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each line As String In File.ReadAllLines(Path.Combine(Folder, FileName))
            Dim i As Integer = line.IndexOf("="c)
            If i > 0 AndAlso Not line.StartsWith(";") Then values(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
        Next
        Return values
    End Function

End Module
