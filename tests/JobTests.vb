''' <summary>
''' Checks Form1's jobs end to end through FormDriver: start and finish, the connection test, the
''' migration from Dradatia.MDB into WebHotel, and the refresh of rooms from their types. Each test
''' class inherits a fresh temporary folder and emptied WebHotel tables, clicks buttons in the order
''' the form needs (cmdTest before cmdUpdate or cmdUpdateRoom), and then reads back the message
''' shown, the progress bar and rows selected from WebHotel.
''' </summary>
Public Class StartAndFinishTests
    Inherits FormDriver

    <Fact>
    Public Sub ProgramOpensItsWindowAndKeepsRunning()
        ' Starts the built program under mono, with its path quoted so that spaces in the path
        ' survive.
        Using program As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateFrom2010.exe") & """") With {.UseShellExecute = False})
            Try
                ' WaitForExit returns False when the program is still running after five seconds,
                ' so the test fails only if it ended by itself.
                Assert.False(program.WaitForExit(5000), "the program ended at its start")
            Finally
                ' The HasExited check limits Kill to a process that is still running, so no window
                ' outlives the test.
                If Not program.HasExited Then program.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub FinishClosesTheWindow()
        ' cmdOK shows no message box, so Click returns Nothing.
        Assert.Null(Click("cmdOK"))
        Assert.True(Window.IsDisposed)
    End Sub
End Class

Public Class TestJobTests
    Inherits FormDriver

    <Fact>
    Public Sub SuccessEnablesTheMigrationButtonsAndLocksTheFields()
        Assert.Equal("测试成功！", Click("cmdTest"))
        Assert.True(Field("cmdUpdate").Enabled And Field("cmdUpdateRoom").Enabled)
        Assert.False(Field("txtServer").Enabled Or Field("txtDataBase").Enabled Or Field("txtsaPWD").Enabled)
        Assert.Equal(10, Progress())
    End Sub

    <Fact>
    Public Sub EachFailureShowsItsMessageAndLeavesTheButtonsDisabled()
        ' The steps run in this order so each one reaches an earlier check. With a wrong password
        ' the new database fails while the MDB still opens; a corrupt MDB then fails before the
        ' password matters; a missing file fails before the MDB is opened.
        Field("txtsaPWD").Text = "wrong"
        Assert.Equal("无法打开新版数据库！", Click("cmdTest"))
        File.WriteAllText("Dradatia.MDB", "This file is no database, and Jet would not open it either.")
        Assert.Equal("无法打开2010版数据库！", Click("cmdTest"))
        File.Delete("Dradatia.MDB")
        Assert.Equal("当前文件夹中不存在2010版数据库！无法进行升级程序！", Click("cmdTest"))
        Assert.False(Field("cmdUpdate").Enabled Or Field("cmdUpdateRoom").Enabled)
    End Sub
End Class

Public Class MigrateJobTests
    Inherits FormDriver

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so every test starts right after one seeded
    ''' migration.
    ''' </summary>
    Public Sub New()
        OldData("insert into area values ('A1','主楼'); insert into area values ('A2','副楼');
            insert into floor values (1,'F1','一楼','A1'); insert into floor values (2,'F2','二楼','A2');
            insert into RoomStyle values ('3','标准间',180,2); insert into RoomStyle values ('123','套房',380,1);
            insert into RoomNo values ('101','F1','3',1); insert into RoomNo values ('102','F1','3',2);
            insert into RoomNo values ('103','F1','3',3); insert into RoomNo values ('201','F2','123',4);
            insert into RoomNo values ('202','F2','123',5); insert into RoomNo values ('203','F2','123',9)")
        Assert.Equal("测试成功！", Click("cmdTest"))
        Assert.Equal("数据迁移成功！", Click("cmdUpdate"))
    End Sub

    <Fact>
    Public Sub MigrateFillsTheNewTables()
        ' Progress reaches 80 after cmdUpdate; cmdTest alone leaves it at 10.
        Assert.Equal(80, Progress())
        Assert.Equal({"A1 主楼", "A2 副楼"}, NewData("select concat_ws(' ',b_no,building) from sys_room_building order by b_no"))
        Assert.Equal({"1 一楼", "2 二楼"}, NewData("select concat_ws(' ',fl_no,floors) from sys_room_floor order by fl_no"))
        ' The expected rows show old type codes '3' and '123' arriving as rs_no '03' and '23'.
        Assert.Equal({"03 标准间 标准间 180.00 180.00 2", "23 套房 套房 380.00 380.00 1"},
                     NewData("select concat_ws(' ',rs_no,rs_desc,rs_desc_s,o_price,sal_price,bed_count) from sys_room_sort order by rs_no"))
        ' r_no rs_no is_empty is_clean is_order is_repair is_hire is_lock b_no fl_no o_price sal_price bed_count
        Assert.Equal({"101 03 1 1 0 0 0 0 A1 1 180.00 180.00 2", "102 03 0 1 0 0 0 0 A1 1 180.00 180.00 2",
                      "103 03 1 0 0 0 0 0 A1 1 180.00 180.00 2", "201 23 1 1 0 1 0 0 A2 2 380.00 380.00 1",
                      "202 23 1 1 0 0 1 0 A2 2 380.00 380.00 1", "203 23 1 1 0 0 0 0 A2 2 380.00 380.00 1"},
                     NewData("select concat_ws(' ',r_no,rs_no,is_empty,is_clean,is_order,is_repair,is_hire,is_lock,b_no,fl_no,o_price,sal_price,bed_count) from sys_rooms order by r_no"))
        ' Of the six seeded rooms, only room 102 gets a bill row.
        Assert.Equal({"102"}, NewData("select r_no from bill_psal_head"))
    End Sub

    <Fact>
    Public Sub SecondRunUpdatesChangedRowsAndAddsNoBill()
        ' Changes one building name and one room's rn_state, then migrates again.
        OldData("update area set a_name='新主楼' where a_code='A1'; update RoomNo set rn_state=3 where rn_code='101'")
        Assert.Equal("数据迁移成功！", Click("cmdUpdate"))
        Assert.Equal({"新主楼"}, NewData("select building from sys_room_building where b_no='A1'"))
        Assert.Equal({"0"}, NewData("select is_clean from sys_rooms where r_no='101'"))
        ' The second run still leaves a single bill for 102, so no duplicate bill is added.
        Assert.Equal({"102"}, NewData("select r_no from bill_psal_head"))
    End Sub
End Class

Public Class RoomRefreshJobTests
    Inherits FormDriver

    <Fact>
    Public Sub RoomsTakeTheirTypesValues()
        ' The seeded rooms' prices differ from their types', and type '23' is changed afterward,
        ' so room 201's 400 should become o_price 380 and sal_price 360.
        NewData("insert into sys_room_sort values ('03','标准间','标准间',200,190,50,3,1,4,30), ('23','套房','套房',380,380,0,1,0,0,0);
            insert into sys_rooms (r_no,rs_no,o_price,sal_price,bed_count) values ('101','03',180,180,2), ('201','23',400,400,1);
            update sys_room_sort set sal_price=360 where rs_no='23'")
        Assert.Equal("测试成功！", Click("cmdTest"))
        Assert.Equal("更新房间资料成功！", Click("cmdUpdateRoom"))
        Assert.Equal(100, Progress())
        Assert.Equal({"101 200.00 190.00 50.00 3 1 4.00 30.00", "201 380.00 360.00 0.00 1 0 0.00 0.00"},
                     NewData("select concat_ws(' ',r_no,o_price,sal_price,foregift,bed_count,add_bed,t_total,t_hour) from sys_rooms order by r_no"))
    End Sub
End Class
