Option Strict Off
Option Explicit On

''' <summary>
''' The tests' own error object, put in gErrObj's place: it records what the library calls and
''' shows no message box.
''' </summary>
Public Class RecordingErrorObject

    ''' <summary>
    ''' One entry per call, in call order, which the tests compare as a whole.
    ''' </summary>
    Public ReadOnly Calls As New List(Of String)
    Public AddlText As String

    ''' <summary>
    ''' The parameters keep the positions of the real Add: number first, module eighth, procedure
    ''' ninth. Only these three go into the entry, for example "Add 53 modDbObj OpenSecureDB()".
    ''' </summary>
    Public Sub Add(Optional ByVal Number As Object = Nothing, Optional ByVal A2 As Object = Nothing, Optional ByVal A3 As Object = Nothing,
                   Optional ByVal A4 As Object = Nothing, Optional ByVal ErrDate As Object = Nothing, Optional ByVal ErrTime As Object = Nothing,
                   Optional ByVal A7 As Object = Nothing, Optional ByVal ModuleName As Object = Nothing, Optional ByVal ProcedureName As Object = Nothing,
                   Optional ByVal A10 As Object = Nothing, Optional ByVal A11 As Object = Nothing, Optional ByVal A12 As Object = Nothing,
                   Optional ByVal A13 As Object = Nothing, Optional ByVal Level As Object = Nothing)
        Calls.Add(String.Join(" ", "Add", Number, ModuleName, ProcedureName))
    End Sub

    ''' <summary>
    ''' Only recorded, so no message box stops the test thread.
    ''' </summary>
    Public Sub MsgBox()
        Calls.Add("MsgBox")
    End Sub

    ''' <summary>
    ''' Nothing is written to a log file.
    ''' </summary>
    Public Sub LogError()
        Calls.Add("LogError")
    End Sub

    Public Sub Clear()
        Calls.Add("Clear")
    End Sub

End Class
