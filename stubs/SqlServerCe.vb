' Stand-in for System.Data.SqlServerCe (SQL Server Compact), which is not served for this platform.
' It keeps the members that mdlSQL calls and hands the work on to SQLite (Mono.Data.Sqlite).
' A reader takes all its rows at once, so, as with SQL Server Compact, a command of the same
' connection may change its CommandText or run an UPDATE while that reader is still open.
' Paths in the connection string may be joined with "\", as on Windows.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Friend ReadOnly Connection As SqliteConnection

        Public Sub New(ByVal ConnectionString As String)
            Connection = New SqliteConnection(ConnectionString.Replace("\"c, IO.Path.DirectorySeparatorChar))
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub
    End Class

    Public Class SqlCeCommand
        Private ReadOnly Command As SqliteCommand

        Public Sub New(ByVal CommandText As String, ByVal Connection As SqlCeConnection)
            Command = New SqliteCommand(CommandText, Connection.Connection)
        End Sub

        Public Property CommandText() As String
            Get
                Return Command.CommandText
            End Get
            Set(ByVal value As String)
                Command.CommandText = value
            End Set
        End Property

        Public ReadOnly Property Parameters() As SqlCeParameterCollection
            Get
                Return New SqlCeParameterCollection(Command.Parameters)
            End Get
        End Property

        Public Function ExecuteReader() As SqlCeDataReader
            Dim Table As New DataTable
            Using Reader As SqliteDataReader = Command.ExecuteReader()
                Table.Load(Reader)
            End Using
            Return New SqlCeDataReader(Table)
        End Function

        ''' <summary>The first column of the first row, or Nothing where there is no row.</summary>
        Public Function ExecuteScalar() As Object
            Return Command.ExecuteScalar()
        End Function

        ''' <summary>
        ''' Like SQL Server Compact's float, refuses a NaN or infinite Double: it throws and stores
        ''' nothing.
        ''' </summary>
        Public Function ExecuteNonQuery() As Integer
            For Each Parameter As SqliteParameter In Command.Parameters
                If TypeOf Parameter.Value Is Double AndAlso (Double.IsNaN(Parameter.Value) OrElse Double.IsInfinity(Parameter.Value)) Then
                    Throw New OverflowException("The value of " & Parameter.ParameterName & " is not a number that a float column can hold.")
                End If
            Next
            Return Command.ExecuteNonQuery()
        End Function
    End Class

    Public Class SqlCeParameterCollection
        Private ReadOnly Parameters As SqliteParameterCollection

        Friend Sub New(ByVal Parameters As SqliteParameterCollection)
            Me.Parameters = Parameters
        End Sub

        Public Sub AddWithValue(ByVal ParameterName As String, ByVal Value As Object)
            Parameters.AddWithValue(ParameterName, Value)
        End Sub
    End Class

    Public Class SqlCeDataReader
        Private ReadOnly Reader As DataTableReader

        Friend Sub New(ByVal Table As DataTable)
            Reader = Table.CreateDataReader()
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal Name As String) As Object
            Get
                Return Reader(Name)
            End Get
        End Property

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class

End Namespace
