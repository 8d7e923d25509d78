Option Strict Off
Option Explicit On
' Stand-in for the dbObj COM library, which can't be had here: the one call this library makes.

Namespace dbObj

    Public Class clsDListClass

        ''' <summary>
        ''' Opens rs on db with the SQL; returns 0, or the error number when it can't be opened.
        ''' </summary>
        Public Function CreateDynaWise(ByVal db As DAO.Database, ByRef rs As DAO.Recordset, ByVal SQL As String, ByVal RecordsetType As Short, ByVal Table As String, ByVal Options As Short) As Integer
            Try
                rs = db.OpenRecordset(SQL, RecordsetType, Options)
                Return 0
            Catch ex As Exception
                Return Err.Number
            End Try
        End Function

    End Class

End Namespace
