' Migrates room, building and floor data from an Access file into a SQL Server database, and can
' later copy room-type pricing onto individual rooms. cmdTest_Click must succeed first, because it
' enables the two migration buttons and freezes the server, database and password fields.
' cmdUpdate_Click processes buildings, floors, room types and rooms in that order, upserting each
' source row through one shared command. It then adds a bill_psal_head row for every occupied room
' that lacks one. Form1_Load binds the shared commands to their connections and adapters, and
' every handler relies on it having run.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Public Class Form1
    ''' <summary>
    ''' The connections, commands, adapters and readers are form-wide and reused by every handler.
    ''' Each handler opens and closes the connections it needs, while the commands keep the
    ''' connection binding set in Form1_Load.
    ''' </summary>
    Dim OldCN As New OleDbConnection
    Dim NewCN As New SqlConnection
    Dim OldCMD As New OleDbCommand
    Dim NewCMD As New SqlCommand
    Dim OldDA As New OleDbDataAdapter
    Dim NewDA As New SqlDataAdapter
    Dim OldDR As OleDbDataReader
    Dim NewDR As SqlDataReader

    ''' <summary>
    ''' Runs the full migration, with progress at 1 and 2 as the connections open, then 20, 30, 40,
    ''' 60 and 80 after each phase. If any step throws, the Finally closes both connections and the
    ''' exception leaves the handler, so the success box appears only when every phase has finished.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim RoomSortNo As String
        Dim NewTable As DataSet
        ' The path is relative, so the file is looked up in the process's current folder.
        If File.Exists("Dradatia.MDB") = False Then
            MsgBox("当前文件夹中不存在2010版数据库！无法进行升级程序！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        OldCN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Dradatia.mdb"
        NewCN.ConnectionString = "server=" & txtServer.Text & ";database=" & txtDataBase.Text & ";uid=sa;pwd=" & txtsaPWD.Text
        Try
            OldCN.Open()
            ProgressBar1.Value = 1
        Catch ex As Exception
            MsgBox("无法打开2010版数据库！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End Try

        Try
            NewCN.Open()
            ProgressBar1.Value = 2
        Catch ex As Exception
            ' The Access connection is already open at this point, so it is closed before giving
            ' up.
            OldCN.Close()
            MsgBox("无法打开新版数据库！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End Try
        Try
            '更新楼区资料
            OldCMD.CommandText = "select * from area"
            OldDR = OldCMD.ExecuteReader(CommandBehavior.SingleResult)
            Do While OldDR.Read
                ' NewCMD is shared by every lookup and write, so its parameters are cleared for
                ' each source row. @b_no stays in place for the following update or insert, which
                ' then only needs @building added.
                NewCMD.Parameters.Clear()
                NewCMD.Parameters.AddWithValue("@b_no", OldDR("a_code"))
                NewCMD.CommandText = "select * from sys_room_building where b_no=@b_no"
                NewDR = NewCMD.ExecuteReader(CommandBehavior.SingleResult)
                If NewDR.Read = True Then
                    ' The reader must be closed before the same SqlConnection can run another
                    ' command, since a SQL Server connection allows only one open reader by
                    ' default.
                    NewDR.Close()
                    NewCMD.Parameters.AddWithValue("@building", OldDR("a_name").ToString())
                    NewCMD.CommandText = "update sys_room_building set building=@building where b_no=@b_no"
                    NewCMD.ExecuteNonQuery()
                Else
                    NewDR.Close()
                    NewCMD.Parameters.AddWithValue("@building", OldDR("a_name").ToString())
                    NewCMD.CommandText = "insert into sys_room_building (b_no,building) values (@b_no,@building)"
                    NewCMD.ExecuteNonQuery()
                End If
            Loop
            OldDR.Close()
            ProgressBar1.Value = 20
            '更新楼层资料
            OldCMD.CommandText = "select * from floor"
            OldDR = OldCMD.ExecuteReader(CommandBehavior.SingleResult)
            Do While OldDR.Read
                NewCMD.Parameters.Clear()
                NewCMD.Parameters.AddWithValue("@fl_no", OldDR("f_id"))
                NewCMD.CommandText = "select * from sys_room_floor where fl_no=@fl_no"
                NewDR = NewCMD.ExecuteReader(CommandBehavior.SingleResult)
                If NewDR.Read = True Then
                    NewDR.Close()
                    NewCMD.Parameters.AddWithValue("@floors", OldDR("f_name").ToString())
                    NewCMD.CommandText = "update sys_room_floor set floors=@floors where fl_no=@fl_no"
                    NewCMD.ExecuteNonQuery()
                Else
                    NewDR.Close()
                    NewCMD.Parameters.AddWithValue("@floors", OldDR("f_name").ToString())
                    NewCMD.CommandText = "insert into sys_room_floor (fl_no,floors) values (@fl_no,@floors)"
                    NewCMD.ExecuteNonQuery()
                End If
            Loop
            OldDR.Close()
            ProgressBar1.Value = 30
            '更新房间类别资料
            OldCMD.CommandText = "select * from RoomStyle"
            OldDR = OldCMD.ExecuteReader(CommandBehavior.SingleResult)
            Do While OldDR.Read
                ' Room-type codes become two-character keys: they are left-padded with zeros, then
                ' only the last two characters are kept, so "5" becomes "05" and "123" becomes
                ' "23". Two longer codes that share their last two characters map to the same key,
                ' and the later row overwrites the earlier one.
                RoomSortNo = OldDR("rs_code")
                Do While Len(RoomSortNo) < 2
                    RoomSortNo = "0" & RoomSortNo
                Loop
                RoomSortNo = Microsoft.VisualBasic.Right(RoomSortNo, 2)
                NewCMD.Parameters.Clear()
                NewCMD.Parameters.AddWithValue("@rs_no", RoomSortNo)
                NewCMD.CommandText = "select * from sys_room_sort where rs_no=@rs_no"
                NewDR = NewCMD.ExecuteReader(CommandBehavior.SingleResult)
                If NewDR.Read = True Then
                    NewDR.Close()
                    NewCMD.Parameters.AddWithValue("@rs_name", OldDR("rs_name").ToString())
                    NewCMD.Parameters.AddWithValue("@rs_price", OldDR("rs_price"))
                    NewCMD.Parameters.AddWithValue("@rs_bednum", OldDR("rs_bednum"))
                    ' @rs_name is referenced twice, filling both description columns from the
                    ' single Access name.
                    NewCMD.CommandText = "update sys_room_sort set rs_desc=@rs_name,rs_desc_s=@rs_name,sal_price=@rs_price,bed_count=@rs_bednum where rs_no=@rs_no"
                    NewCMD.ExecuteNonQuery()
                Else
                    NewDR.Close()
                    NewCMD.Parameters.AddWithValue("@rs_name", OldDR("rs_name").ToString())
                    NewCMD.Parameters.AddWithValue("@rs_price", OldDR("rs_price"))
                    NewCMD.Parameters.AddWithValue("@rs_bednum", OldDR("rs_bednum"))
                    ' Positional arguments to the stored procedure: the name and the price each
                    ' fill two slots, and the remaining numeric slots are passed as 0.
                    NewCMD.CommandText = "exec pr_sys_room_sort_insert @rs_no,@rs_name,@rs_name,@rs_price,@rs_price,0,@rs_bednum,0,0,0,0"
                    NewCMD.ExecuteNonQuery()
                End If
            Loop
            OldDR.Close()
            ProgressBar1.Value = 40
            '更新房间资料
            OldCMD.CommandText = "select d.*,c.rs_bednum,c.rs_price from (select a.*,b.f_id,b.a_code from RoomNo a left join floor b on a.f_code=b.f_code) as d left join roomstyle c on d.rs_code=c.rs_code"
            OldDR = OldCMD.ExecuteReader(CommandBehavior.SingleResult)
            ' Every branch of the Select Case assigns all six flags, so no value carries over from
            ' the previous room.
            Dim IsEmpty, IsClean, IsOrder, IsRepair, IsHire, IsLock As Short
            Do While OldDR.Read
                RoomSortNo = OldDR("rs_code")
                Do While Len(RoomSortNo) < 2
                    RoomSortNo = "0" & RoomSortNo
                Loop
                RoomSortNo = Microsoft.VisualBasic.Right(RoomSortNo, 2)
                ' Maps the Access state code to flags. Code 1 and any unlisted code give empty and
                ' clean. Code 2 is the only case marked not empty. Code 3 is empty but not clean,
                ' 4 adds repair and 5 adds hire. The order and lock flags are 0 in every case.
                Select Case OldDR("rn_state")
                    Case 1
                        IsEmpty = 1
                        IsClean = 1
                        IsOrder = 0
                        IsRepair = 0
                        IsHire = 0
                        IsLock = 0
                    Case 2
                        IsEmpty = 0
                        IsClean = 1
                        IsOrder = 0
                        IsRepair = 0
                        IsHire = 0
                        IsLock = 0
                    Case 3
                        IsEmpty = 1
                        IsClean = 0
                        IsOrder = 0
                        IsRepair = 0
                        IsHire = 0
                        IsLock = 0
                    Case 4
                        IsEmpty = 1
                        IsClean = 1
                        IsOrder = 0
                        IsRepair = 1
                        IsHire = 0
                        IsLock = 0
                    Case 5
                        IsEmpty = 1
                        IsClean = 1
                        IsOrder = 0
                        IsRepair = 0
                        IsHire = 1
                        IsLock = 0
                    Case Else
                        IsEmpty = 1
                        IsClean = 1
                        IsOrder = 0
                        IsRepair = 0
                        IsHire = 0
                        IsLock = 0
                End Select
                NewCMD.Parameters.Clear()
                NewCMD.Parameters.AddWithValue("@r_no", OldDR("rn_code").ToString())
                NewCMD.CommandText = "select * from sys_rooms where r_no=@r_no"
                ' Parameters are added after the lookup reader opens but before any other command
                ' runs, so both the update branch and the insert branch see the full set.
                NewDR = NewCMD.ExecuteReader(CommandBehavior.SingleResult)
                NewCMD.Parameters.AddWithValue("@rs_no", RoomSortNo)
                NewCMD.Parameters.AddWithValue("@is_empty", IsEmpty)
                NewCMD.Parameters.AddWithValue("@is_clean", IsClean)
                NewCMD.Parameters.AddWithValue("@is_order", IsOrder)
                NewCMD.Parameters.AddWithValue("@is_repair", IsRepair)
                NewCMD.Parameters.AddWithValue("@is_hire", IsHire)
                NewCMD.Parameters.AddWithValue("@is_lock", IsLock)
                NewCMD.Parameters.AddWithValue("@b_no", OldDR("a_code"))
                NewCMD.Parameters.AddWithValue("@fl_no", OldDR("f_id"))
                NewCMD.Parameters.AddWithValue("@rs_price", OldDR("rs_price"))
                NewCMD.Parameters.AddWithValue("@rs_bednum", OldDR("rs_bednum"))
                If NewDR.Read = True Then
                    NewDR.Close()
                    NewCMD.CommandText = "update sys_rooms set rs_no=@rs_no,is_empty=@is_empty,is_clean=@is_clean,is_order=@is_order," & "is_repair=@is_repair,is_hire=@is_hire,is_lock=@is_lock,b_no=@b_no,fl_no=@fl_no," & "o_price=@rs_price,sal_price=@rs_price,bed_count=@rs_bednum where r_no=@r_no"
                    NewCMD.ExecuteNonQuery()
                Else
                    NewDR.Close()
                    ' The four '' literals and the trailing zeros fill the procedure's remaining
                    ' slots with empty strings and zeros. The room price goes into two slots, as
                    ' in the room-type insert.
                    NewCMD.CommandText = "exec pr_sys_rooms_insert @r_no,@rs_no,@is_empty,@is_clean,@is_order,@is_repair,@is_hire,@is_lock,@b_no,@fl_no," & "''" & ",''" & ",''" & ",''," & "@rs_price,@rs_price,0,@rs_bednum,0,0,0,0,''"
                    NewCMD.ExecuteNonQuery()
                End If
            Loop
            OldDR.Close()
            ProgressBar1.Value = 60
            '重计入住信息
            NewCMD.Parameters.Clear()
            NewCMD.CommandText = "select * from sys_rooms where is_empty=0"
            NewTable = New DataSet
            ' NewDA's select command is NewCMD, so Fill runs the query just assigned to
            ' NewCMD.CommandText. All matching rooms are loaded before the loop reuses NewCMD.
            NewDA.Fill(NewTable)
            Dim i As Short
            For i = 0 To NewTable.Tables(0).Rows.Count - 1
                NewCMD.Parameters.Clear()
                NewCMD.Parameters.AddWithValue("@r_no", NewTable.Tables(0).Rows(i)("r_no").ToString())
                NewCMD.CommandText = "select * from bill_psal_head where r_no=@r_no"
                NewDR = NewCMD.ExecuteReader(CommandBehavior.SingleResult)
                If NewDR.Read = True Then
                    NewDR.Close()
                Else
                    NewDR.Close()
                    ' The key is the current time formatted to 15 digits down to milliseconds,
                    ' followed by the row index; for the fourth room "3" is appended. The index
                    ' keeps keys apart when several rows are written within the same millisecond.
                    NewCMD.Parameters.AddWithValue("@ono", Format(Now, "yyMMddHHmmssfff") & i)
                    NewCMD.Parameters.AddWithValue("@begin_time", Format(Now, "yyyy-MM-dd HH:mm"))
                    ' New rows start open, with no end time, is_end and is_payend at 0, and the
                    ' begin time set to now, to the minute.
                    NewCMD.CommandText = "insert into bill_psal_head (ono,order_ono,account_ono,team_ono,team_cno,cno,r_no,sal_price,begin_time,end_time,is_clock,t_count,real_end_time,real_t_total,remark,is_end,is_payend,is_main,is_secrecy,is_special) values (@ono,'','','','','1',@r_no,0,@begin_time,NULL,0,1,NULL,0,'',0,0,0,0,0)"
                    NewCMD.ExecuteNonQuery()
                End If
            Next
            ProgressBar1.Value = 80
        Finally
            OldCN.Close()
            NewCN.Close()
        End Try
        MsgBox("数据迁移成功！", MsgBoxStyle.Information, "提示")
    End Sub

    ''' <summary>
    ''' Checks that both connections can open and closes them at once. Only on success does it
    ''' unlock the migration buttons and lock the connection fields, so later handlers use the same
    ''' server settings.
    ''' </summary>
    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        If File.Exists("Dradatia.MDB") = False Then
            MsgBox("当前文件夹中不存在2010版数据库！无法进行升级程序！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End If
        OldCN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Dradatia.mdb"
        NewCN.ConnectionString = "server=" & txtServer.Text & ";database=" & txtDataBase.Text & ";uid=sa;pwd=" & txtsaPWD.Text
        Try
            OldCN.Open()
            OldCN.Close()
        Catch ex As Exception
            MsgBox("无法打开2010版数据库！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End Try

        Try
            NewCN.Open()
            NewCN.Close()
        Catch ex As Exception
            MsgBox("无法打开新版数据库！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End Try
        cmdUpdate.Enabled = True
        cmdUpdateRoom.Enabled = True
        txtServer.Enabled = False
        txtDataBase.Enabled = False
        txtsaPWD.Enabled = False
        ProgressBar1.Value = 10
        MsgBox("测试成功！", MsgBoxStyle.Information, "提示")
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies o_price, sal_price, foregift, bed_count, add_bed, t_total and t_hour from each room
    ''' type onto every room with the same rs_no. It needs only the SQL Server connection, not the
    ''' Access file.
    ''' </summary>
    Private Sub cmdUpdateRoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateRoom.Click
        Dim Data As DataSet = New DataSet
        NewCN.ConnectionString = "server=" & txtServer.Text & ";database=" & txtDataBase.Text & ";uid=sa;pwd=" & txtsaPWD.Text
        Try
            NewCN.Open()
        Catch ex As Exception
            MsgBox("无法打开数据库！", MsgBoxStyle.Information, "提示")
            Exit Sub
        End Try
        Try
            NewCMD.Parameters.Clear()
            NewCMD.CommandText = "select * from sys_room_sort"
            ' Fill runs the sys_room_sort query through NewCMD, and all rows are loaded before the
            ' per-type updates reuse the command.
            NewDA.Fill(Data)
            Dim i As Int16
            For i = 0 To Data.Tables(0).Rows.Count - 1
                With Data.Tables(0)
                    NewCMD.Parameters.Clear()
                    NewCMD.Parameters.AddWithValue("@o_price", .Rows(i)("o_price"))
                    NewCMD.Parameters.AddWithValue("@sal_price", .Rows(i)("sal_price"))
                    NewCMD.Parameters.AddWithValue("@foregift", .Rows(i)("foregift"))
                    NewCMD.Parameters.AddWithValue("@bed_count", .Rows(i)("bed_count"))
                    NewCMD.Parameters.AddWithValue("@add_bed", .Rows(i)("add_bed"))
                    NewCMD.Parameters.AddWithValue("@t_total", .Rows(i)("t_total"))
                    NewCMD.Parameters.AddWithValue("@t_hour", .Rows(i)("t_hour"))
                    NewCMD.Parameters.AddWithValue("@rs_no", .Rows(i)("rs_no").ToString())
                    NewCMD.CommandText = "update sys_rooms set o_price=@o_price,sal_price=@sal_price,foregift=@foregift," & "bed_count=@bed_count,add_bed=@add_bed,t_total=@t_total,t_hour=@t_hour where rs_no=@rs_no"
                    NewCMD.ExecuteNonQuery()
                End With
            Next
            ProgressBar1.Value = 100
        Finally
            NewCN.Close()
        End Try
        MsgBox("更新房间资料成功！", MsgBoxStyle.Information, "提示")
    End Sub

    ''' <summary>
    ''' Wires the shared commands to their connections and makes them the adapters' select commands;
    ''' the Fill calls in the other handlers depend on this link.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        OldCMD.Connection = OldCN
        NewCMD.Connection = NewCN
        OldCMD.CommandType = CommandType.Text
        NewCMD.CommandType = CommandType.Text
        OldDA.SelectCommand = OldCMD
        NewDA.SelectCommand = NewCMD
    End Sub
End Class
