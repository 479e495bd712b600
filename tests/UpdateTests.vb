''' <summary>
''' S_upSoft reads the kjs line of sfvsion.htm and shows one box only when that version is above
''' v8.90; an equal or older line, or no server, gives none. Locks resets Fm_main, starts its two
''' timers, puts a code in Fm_reg and runs S_regSoft. It requires that the panels, the toolstrip,
''' the timers and a single box all change together. A code listed on regblack.htm, bare or inside a
''' p tag, locks and is stored in the registry; with the server down the stored code still locks but
''' another one does not. S_updataNavigate must clear Rch_Upward, and it sets lb_wning only for lot
''' 0.
''' </summary>
Public Class UpdateTests
    <Theory>
    <InlineData("kjs v9.01", "新版[v9.01]已发布,请及时更新!")>
    <InlineData("kjs v8.90", Nothing)>
    <InlineData("kjs v8.50", Nothing)>
    <InlineData(Nothing, Nothing)>
    Sub UpSoft_ShowsTheNewVersionBox_OnlyForANewerKjs(ByVal kjsLine As String, ByVal box As String)
        Dim boxes As New List(Of String)
        Dim pages() As String = If(kjsLine Is Nothing, {}, {"sfvsion.htm", "kjx v9.50" & vbLf & kjsLine})
        OnOwnThread(Sub()
                        Using server As New PageServer(pages), closer As New BoxCloser(boxes), f As New Fm_start
                            f.S_upSoft()
                        End Using
                    End Sub)
        If box Is Nothing Then Assert.Empty(boxes) Else Assert.Contains(box, Assert.Single(boxes))
    End Sub

    <Fact>
    Sub RegSoft_LocksForAListedCode_InEitherForm_AndRemembersIt()
        Const key As String = "software\microsoft\windows\CurrentVersion\kjs"
        Try
            OnOwnThread(Sub()
                            Using server As New PageServer("regblack.htm", "<p>100000000000001l01</p>" & vbLf & "k0000000000001")
                                Assert.False(Locks("100000000000002l01"))
                                Assert.True(Locks("k0000000000001"))
                                Assert.True(Locks("100000000000001l01"))
                            End Using
                            Assert.Equal("100000000000001l01", Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\" & key & "\version", "novison", Nothing))
                            Using down As New PageServer()
                                Assert.True(Locks("100000000000001l01"))
                                Assert.False(Locks("k0000000000001"))
                            End Using
                        End Sub)
        Finally
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(key, False)
        End Try
    End Sub

    'S_regSoft with the code in Fm_reg; true where it locked Fm_main, its box telling so.
    Private Function Locks(ByVal code As String) As Boolean
        Dim forms = Global.kx5.My.MyProject.Forms, boxes As New List(Of String)
        forms.Fm_main = Nothing
        Dim m = forms.Fm_main
        m.Timer_web.Start()
        m.TimerUp.Start()
        forms.Fm_reg.T_regcodes.Text = code
        Using closer As New BoxCloser(boxes), f As New Fm_start
            f.S_regSoft()
        End Using
        Dim off As Boolean = Not m.Panel1.Enabled
        Assert.Equal({off, off, off, off, off, off}, {Not m.Panel2.Enabled, Not m.Panel10.Enabled, Not m.Ts1.Enabled, Not m.Timer_web.Enabled, Not m.TimerUp.Enabled, boxes.Count = 1})
        If off Then Assert.Contains("此机器的注册码已经注销,", boxes(0))
        Return off
    End Function

    <Fact>
    Sub UpdataNavigate_ClearsTheUpwardText_AndWarnsWhereTheLotteryHasNoPage()
        Dim forms = Global.kx5.My.MyProject.Forms
        forms.Fm_main = Nothing
        Using f As New Fm_start
            For Each s In {0, 1}
                f.Rch_Upward.Text = "x"
                f.S_updataNavigate(s)
                Assert.Equal("", f.Rch_Upward.Text)
            Next
            Assert.Equal("", forms.Fm_main.lb_wning.Text)
            f.lot = 0
            f.S_updataNavigate(1)
            Assert.Equal("连接异常,重试中...", forms.Fm_main.lb_wning.Text)
        End Using
    End Sub
End Class
