' Stand-in for SQL Server's client: no SQL Server can be had off Windows here. Compiled into the
' program when it is not built on Windows, in place of System.Data's SqlClient classes, and hands
' on to MariaDB through MySqlConnector. Form1's SQL runs as it is, but for T-SQL's
' "exec proc a,b,…", which is sent as "CALL proc(a,b,…)".
Imports System.Text.RegularExpressions
Imports MySqlConnector

Namespace Global.System.Data.SqlClient

    Public Class SqlConnection
        Friend ReadOnly MySql As New MySqlConnection

        Public WriteOnly Property ConnectionString As String
            Set(value As String)
                MySql.ConnectionString = value
            End Set
        End Property

        Public Sub Open()
            MySql.Open()
        End Sub

        Public Sub Close()
            MySql.Close()
        End Sub
    End Class

    Public Class SqlCommand
        Friend ReadOnly MySql As New MySqlCommand

        Public WriteOnly Property Connection As SqlConnection
            Set(value As SqlConnection)
                MySql.Connection = value.MySql
            End Set
        End Property

        Public WriteOnly Property CommandType As CommandType
            Set(value As CommandType)
                MySql.CommandType = value
            End Set
        End Property

        Public WriteOnly Property CommandText As String
            Set(value As String)
                MySql.CommandText = Regex.Replace(value, "^\s*exec\s+(\w+)\s+(.*)$", "CALL $1($2)", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            End Set
        End Property

        Public ReadOnly Property Parameters As MySqlParameterCollection
            Get
                Return MySql.Parameters
            End Get
        End Property

        Public Function ExecuteReader(behavior As CommandBehavior) As SqlDataReader
            Return New SqlDataReader(MySql.ExecuteReader(behavior))
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return MySql.ExecuteNonQuery()
        End Function
    End Class

    Public Class SqlDataAdapter
        Public Property SelectCommand As SqlCommand

        Public Function Fill(dataSet As DataSet) As Integer
            Return New MySqlDataAdapter(SelectCommand.MySql).Fill(dataSet)
        End Function
    End Class

    Public Class SqlDataReader
        Private ReadOnly Reader As MySqlDataReader

        Friend Sub New(reader As MySqlDataReader)
            Me.Reader = reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class
End Namespace
