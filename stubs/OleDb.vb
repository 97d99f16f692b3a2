' Stand-in for the Jet 4.0 OLE DB provider, which runs on Windows only. Compiled into the program
' when it is not built on Windows, in place of System.Data's OleDb classes: the connection opens its
' Data Source file as a SQLite database (Mono.Data.Sqlite), and commands run Form1's SQL as it is.
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend Sqlite As SqliteConnection

        Public Sub Open()
            Dim settings As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Sqlite = New SqliteConnection("Data Source=" & FindFile(CStr(settings("Data Source"))) & ";FailIfMissing=True")
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub

        ' File names match without regard to case, as on Windows.
        Private Shared Function FindFile(name As String) As String
            Dim folder As String = Path.GetDirectoryName(Path.GetFullPath(name))
            For Each candidate As String In Directory.GetFiles(folder)
                If String.Equals(Path.GetFileName(candidate), Path.GetFileName(name), StringComparison.OrdinalIgnoreCase) Then Return candidate
            Next
            Throw New FileNotFoundException("The database file does not exist.", name)
        End Function
    End Class

    Public Class OleDbCommand
        Public Property Connection As OleDbConnection
        Public Property CommandType As CommandType
        Public Property CommandText As String

        Public Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Return New OleDbDataReader(New SqliteCommand(CommandText, Connection.Sqlite).ExecuteReader(behavior))
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As SqliteDataReader

        Friend Sub New(reader As SqliteDataReader)
            Me.Reader = reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return Reader(name)
            End Get
        End Property

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class
End Namespace
