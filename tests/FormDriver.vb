Imports System.Reflection
Imports Mono.Data.Sqlite
Imports MySqlConnector

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 as the program does: created and shown (its Load wires the commands to the
''' connections), fields filled and buttons clicked, with a temporary current folder that holds a
''' Dradatia.MDB made from stubs/dradatia.sql, and MariaDB's WebHotel emptied first.
''' </summary>
Public MustInherit Class FormDriver
    Implements IDisposable

    Protected Const Password As String = "WebHotel2010"
    Protected ReadOnly Window As New Form1
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Started As String = Environment.CurrentDirectory

    Protected Sub New()
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        OldData(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "dradatia.sql")))
        NewData("delete from bill_psal_head; delete from sys_rooms; delete from sys_room_sort; delete from sys_room_floor; delete from sys_room_building")
        Window.Show()
        Field("txtsaPWD").Text = Password
    End Sub

    Protected Function Field(name As String) As Control
        Return Window.Controls(name)
    End Function

    ''' <summary>Clicks a button; returns the message it shows, read and closed from a timer on this thread.</summary>
    Protected Function Click(button As String) As String
        Dim shown As String = Nothing
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each open As Form In Application.OpenForms
                        If open.Modal Then
                            shown = CStr(open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open))
                            open.Close()
                            Exit For
                        End If
                    Next
                End Sub
            timer.Start()
            CType(Field(button), Button).PerformClick()
        End Using
        Return shown
    End Function

    Protected Function Progress() As Integer
        Return CType(Field("ProgressBar1"), ProgressBar).Value
    End Function

    Protected Sub OldData(sql As String)
        Using connection As New SqliteConnection("Data Source=Dradatia.MDB")
            connection.Open()
            Call New SqliteCommand(sql, connection).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Runs SQL on WebHotel; returns the first column of each row it selects.</summary>
    Protected Function NewData(sql As String) As String()
        Dim table As New DataTable
        Call New MySqlDataAdapter(sql, "server=127.0.0.1;database=WebHotel;uid=sa;pwd=" & Password).Fill(table)
        Return table.Rows.Cast(Of DataRow)().Select(Function(row) row(0).ToString()).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Dispose()
        Environment.CurrentDirectory = Started
        Directory.Delete(Folder, True)
    End Sub
End Class
