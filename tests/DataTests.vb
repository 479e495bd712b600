''' <summary>
''' Run Fm_start against a copy of kx5.mdb. The first test edits each of the thirteen tables through
''' its BindingSource: it deletes issue 2, adds issue 3, and leaves an edit of issue 1's haoma
''' uncommitted. It then calls S_upMDB and opens a second Fm_start to show that the file now holds
''' just issues 1 and 3, with the new numbers. The second test checks that F_dbTb follows Names, and
''' that each BindingSource's DataView wraps the table at the same index.
''' </summary>
Public Class DataTests
    <Fact>
    Sub UpMDB_WritesEveryTable_IncludingKhebeiAndAnOpenKlnEdit_ANewStartReadsThemBack()
        UseDbCopy()
        Using server As New PageServer(), f As Fm_start = AtFolder(New Fm_start)
            f.Show()
            For i = 0 To 12
                Dim t As DataTable = f.F_dbTb()(i), bs As BindingSource = f.F_DataSource()(i)
                t.Rows.Find("2").Delete()
                t.Rows.Add("3", "07 08 09 10 11")
                bs.Position = bs.Find("qihao", "1")
                CType(bs.Current, DataRowView)("haoma") = "02 03 04 05 06" 'left open, as a grid leaves the cell it edits
            Next
            f.S_upMDB()
            Using g As Fm_start = AtFolder(New Fm_start)
                g.Show()
                For Each t As DataTable In g.F_dbTb()
                    Assert.Equal({"1 02 03 04 05 06", "3 07 08 09 10 11"}, t.Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)).OrderBy(Function(s) s))
                Next
            End Using
        End Using
    End Sub

    <Fact>
    Sub TablesAndBindingSources_FollowTheLotteryOrder()
        Using f As Fm_start = AtFolder(New Fm_start)
            Dim tables() As DataTable = f.F_dbTb(), sources() As BindingSource = f.F_DataSource()
            Assert.Equal(New KFUN().F_lotAbbrevia().Length, tables.Length)
            Assert.Equal(Names, tables.Select(Function(t) t.TableName))
            Assert.Equal(tables, sources.Select(Function(bs) CType(bs.List, DataView).Table))
        End Using
    End Sub
End Class
