Option Strict Off
Option Explicit On

''' <summary>
''' The host's part: what the panel program does with the library. It creates the class by its
''' ProgId, opens the dialog for the panel GUID on the command line and again for each line typed
''' (an empty line: the same GUID), and calls Terminate at the end of input.
''' </summary>
Module Program

    Sub Main(ByVal args() As String)
        Dim oAccountNotes As Object = CreateObject("clsAccountNotes_NET.clsAccountNotes")
        Dim sPanelGUID As String = args(0)
        Dim sLine As String
        oAccountNotes.Initialize(sPanelGUID)
        sLine = Console.ReadLine()
        While sLine IsNot Nothing
            If sLine <> "" Then sPanelGUID = sLine
            oAccountNotes.Initialize(sPanelGUID)
            sLine = Console.ReadLine()
        End While
        oAccountNotes.Terminate()
    End Sub

End Module
