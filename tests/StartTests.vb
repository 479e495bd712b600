''' <summary>
''' Run the program's own entry point on a thread of its own, with the update server's port closed.
''' Given a seeded copy of kx5.mdb, Fm_main must appear between 9 and 30 seconds after start, with
''' Fm_start hidden and every table holding issue 1; closing Fm_main must end the thread within 10
''' seconds with no message box. Pointed at a fresh empty folder, the program must end after exactly
''' one box.
''' </summary>
Public Class StartTests
    <Fact>
    Sub Start_LoadsEveryTable_ThenShowsTheMainWindow_WhoseCloseEndsTheProgram()
        UseDbCopy()
        Dim boxes As New List(Of String)
        Using New PageServer()
            Dim watch = Stopwatch.StartNew()
            Dim start As Fm_start = Nothing
            Dim app = RunProgram(boxes, AppDomain.CurrentDomain.BaseDirectory, start)
            Dim main = WaitForm(Of Fm_main)(Function(f) f.Visible, 30)
            Assert.InRange(watch.Elapsed.TotalSeconds, 9, 30)
            Assert.False(start.Visible)
            Assert.Equal("大亨江苏11选5高级算号器 v8.90", main.Text)
            Assert.Equal(Names, start.Kx5DataSet.Tables.Cast(Of DataTable).Select(Function(t) t.TableName))
            Assert.All(start.Kx5DataSet.Tables.Cast(Of DataTable), Sub(t) Assert.Equal("01 02 03 04 05", t.Rows.Find("1")("haoma")))
            main.Invoke(New MethodInvoker(AddressOf main.Close))
            Assert.True(app.Join(10000))
            Assert.Empty(boxes)
        End Using
    End Sub

    <Fact>
    Sub Start_WithKx5MdbGone_ShowsTheBoxAndEnds()
        Dim boxes As New List(Of String)
        Using New PageServer()
            Assert.True(RunProgram(boxes, IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString)).Join(20000))
        End Using
        Assert.StartsWith("程序的相关文件已损坏或不存在!", Assert.Single(boxes))
    End Sub
End Class
