Option Strict Off
Option Explicit On
Imports Mono.Data.Sqlite
' Stand-in for Microsoft DAO (the Jet engine, COM only), which can't be had here: it hands on to
' SQLite through Mono.Data.Sqlite. A Recordset runs the given SQL as it is and keeps the rows it
' read; AddNew or Edit, then Update, write the row back to the table named after FROM, with
' parameters.

Namespace DAO

    Public Class DBEngine

        ''' <summary>
        ''' Like Jet, a database file that does not exist fails to open. SQLite has no password, so
        ''' Connect is not read.
        ''' </summary>
        Public Function OpenDatabase(ByVal Name As String, Optional ByVal Options As Object = False, Optional ByVal [ReadOnly] As Boolean = False, Optional ByVal Connect As String = "") As Database
            If Not System.IO.File.Exists(Name) Then Throw New System.IO.FileNotFoundException("Could not find file '" & Name & "'.", Name)
            Dim connection As New SqliteConnection("Data Source=" & Name & If([ReadOnly], ";Read Only=True", ""))
            connection.Open()
            Return New Database(connection)
        End Function

    End Class

    Public Class DBEngineClass
        Inherits DBEngine
    End Class

    Public Class Database

        Friend ReadOnly Connection As SqliteConnection

        Friend Sub New(ByVal Connection As SqliteConnection)
            Me.Connection = Connection
        End Sub

        Public Function OpenRecordset(ByVal Name As String, Optional ByVal Type As Object = Nothing, Optional ByVal Options As Object = Nothing) As Recordset
            Return New Recordset(Connection, Name)
        End Function

        Public Sub Close()
            Connection.Close()
        End Sub

    End Class

    Public Class Recordset

        Private ReadOnly m_Connection As SqliteConnection
        Private ReadOnly m_Table As String
        Private ReadOnly m_Rows As New List(Of Dictionary(Of String, Object))
        ' The row that AddNew or Edit started, and under Edit the row as it was read.
        Private m_Buffer As Dictionary(Of String, Object)
        Private m_Original As Dictionary(Of String, Object)

        Friend Sub New(ByVal Connection As SqliteConnection, ByVal SQL As String)
            m_Connection = Connection
            m_Table = System.Text.RegularExpressions.Regex.Match(SQL, "\bFROM\s+\[?(\w+)", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value
            Using command As New SqliteCommand(SQL, Connection), reader As SqliteDataReader = command.ExecuteReader()
                While reader.Read()
                    Dim row As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    For i As Integer = 0 To reader.FieldCount - 1
                        row(reader.GetName(i)) = reader.GetValue(i)
                    Next
                    m_Rows.Add(row)
                End While
            End Using
        End Sub

        Public ReadOnly Property EOF As Boolean
            Get
                Return m_Rows.Count = 0
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return m_Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The field of the row being added or edited, else of the current (first) row.
        ''' </summary>
        Public ReadOnly Property Fields(ByVal Name As String) As Field
            Get
                Return New Field(If(m_Buffer, m_Rows(0)), Name)
            End Get
        End Property

        ''' <summary>
        ''' Lets go of the rows read and of a row being added or edited.
        ''' </summary>
        Public Sub Close()
            m_Rows.Clear()
            m_Buffer = Nothing
        End Sub

        Public Sub AddNew()
            m_Original = Nothing
            m_Buffer = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        End Sub

        Public Sub Edit()
            m_Original = m_Rows(0)
            m_Buffer = New Dictionary(Of String, Object)(m_Original, StringComparer.OrdinalIgnoreCase)
        End Sub

        ''' <summary>
        ''' Inserts the new row, or changes the edited one: the table's row whose columns all still
        ''' hold what was read.
        ''' </summary>
        Public Sub Update()
            Dim names As New List(Of String)(m_Buffer.Keys)
            Using command As New SqliteCommand(m_Connection)
                If m_Original Is Nothing Then
                    command.CommandText = "INSERT INTO [" & m_Table & "] ([" & String.Join("], [", names) & "]) VALUES (" & String.Join(", ", names.Select(Function(n, i) "@v" & i)) & ")"
                Else
                    Dim keys As New List(Of String)(m_Original.Keys)
                    command.CommandText = "UPDATE [" & m_Table & "] SET " & String.Join(", ", names.Select(Function(n, i) "[" & n & "] = @v" & i)) &
                        " WHERE " & String.Join(" AND ", keys.Select(Function(n, i) "[" & n & "] IS @o" & i))
                    For i As Integer = 0 To keys.Count - 1
                        command.Parameters.AddWithValue("@o" & i, m_Original(keys(i)))
                    Next
                End If
                For i As Integer = 0 To names.Count - 1
                    command.Parameters.AddWithValue("@v" & i, m_Buffer(names(i)))
                Next
                command.ExecuteNonQuery()
            End Using
            If m_Original Is Nothing Then m_Rows.Add(m_Buffer) Else m_Rows(0) = m_Buffer
            m_Buffer = Nothing
            m_Original = Nothing
        End Sub

    End Class

    Public Class Field

        Private ReadOnly m_Row As Dictionary(Of String, Object)
        Private ReadOnly m_Name As String

        Friend Sub New(ByVal Row As Dictionary(Of String, Object), ByVal Name As String)
            m_Row = Row
            m_Name = Name
        End Sub

        Public Property Value As Object
            Get
                Return m_Row(m_Name)
            End Get
            Set(ByVal Value As Object)
                m_Row(m_Name) = Value
            End Set
        End Property

    End Class

End Namespace
