''' <summary>
''' A splash form that checks a remote page for a newer version on load, confirms the local kx5.mdb
''' file exists, and fills thirteen dataset tables from it. A timer then hides the form and shows
''' Fm_main. The form owns the typed dataset, its binding sources and table adapters, and other code
''' reaches them through F_DataSource and F_dbTb. Both of those arrays list the same thirteen tables
''' in the same order, so index i in one matches index i in the other. S_upMDB writes pending edits
''' back to the database, and S_regSoft compares the entered registration code with a registry value
''' and a remote list, disabling parts of Fm_main on a match.
''' </summary>
Public Class Fm_start
    Private KFUN As New KFUN
    ''' <summary>
    ''' Fields initialize in declaration order, so lot is set before SoftName uses it; lot is also
    ''' the index into the per-product arrays returned by KFUN in S_updataNavigate, S_upSoft and
    ''' S_regSoft.
    ''' </summary>
    Public lot As Integer = KFUN.F_SN
    Public SoftName As String = KFUN.F_softFullName(lot)
    ''' <summary>
    ''' S_upSoft subtracts this from the remote version with CSng, so it must stay a plain number
    ''' such as "8.90".
    ''' </summary>
    Public SoftVersion As String = "8.90"
    ''' <summary>
    ''' Counts Timer1 ticks; Timer1_Tick hands over to Fm_main when it reaches 100.
    ''' </summary>
    Dim itime As Integer = 0
    Dim mdbPath As String = Application.StartupPath + "\kx5.mdb"
    Private Sub start_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = KFUN.F_windText(lot)
        Me.SetStyle(ControlStyles.UserPaint, True) '双缓冲
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        ' The version check runs before the database check and blocks on a synchronous web
        ' request, so any new-version message appears before the file test.
        S_upSoft()
        ' Application.Exit returns to the caller, so Exit Sub is what stops the Fill calls from
        ' running against a missing file.
        If My.Computer.FileSystem.FileExists(mdbPath) = False Then
            MsgBox("程序的相关文件已损坏或不存在!" & vbCrLf & "请重新安装程序后再试,或与作者联系!", MsgBoxStyle.Critical, "抱歉...")
            Application.Exit()
            Exit Sub
        End If
        ' Each Fill loads one table of kx5.mdb into Kx5DataSet; the binding sources returned by
        ' F_DataSource are bound to these tables.
        Me.KtjTableAdapter.Fill(Me.Kx5DataSet.ktj)
        Me.KsxTableAdapter.Fill(Me.Kx5DataSet.ksx)
        Me.KshTableAdapter.Fill(Me.Kx5DataSet.ksh)
        Me.KsdTableAdapter.Fill(Me.Kx5DataSet.ksd)
        Me.KlnTableAdapter.Fill(Me.Kx5DataSet.kln)
        Me.KjxTableAdapter.Fill(Me.Kx5DataSet.kjx)
        Me.KjsTableAdapter.Fill(Me.Kx5DataSet.kjs)
        Me.KhbTableAdapter.Fill(Me.Kx5DataSet.khb)
        Me.KgxTableAdapter.Fill(Me.Kx5DataSet.kgx)
        Me.KgdTableAdapter.Fill(Me.Kx5DataSet.kgd)
        Me.KbjTableAdapter.Fill(Me.Kx5DataSet.kbj)
        Me.K155TableAdapter.Fill(Me.Kx5DataSet.k155)
        '出现上方语法错误时,请重新生成数据可视化图表!
        Me.KhebeiTableAdapter.Fill(Me.Kx5DataSet.khebei)

        ' The timer starts only after every table is filled, so Fm_main never appears with empty
        ' data.
        Timer1.Start()
    End Sub
    ''' <summary>
    ''' The order here must match F_dbTb, since callers pair the two arrays by index.
    ''' </summary>
    Public Function F_DataSource()
        F_DataSource = {K155BindingSource, KshBindingSource, KgdBindingSource, KjsBindingSource, KjxBindingSource, KsdBindingSource, KbjBindingSource, KtjBindingSource, KhbBindingSource, KsxBindingSource, KgxBindingSource, KlnBindingSource, KhebeiBindingSource}
    End Function
    Public Function F_dbTb()
        F_dbTb = {Kx5DataSet.k155, Kx5DataSet.ksh, Kx5DataSet.kgd, Kx5DataSet.kjs, Kx5DataSet.kjx, Kx5DataSet.ksd, Kx5DataSet.kbj, Kx5DataSet.ktj, Kx5DataSet.khb, Kx5DataSet.ksx, Kx5DataSet.kgx, Kx5DataSet.kln, Kx5DataSet.khebei}
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' itime is tested before it is incremented, so the handover happens on the 101st tick,
        ' after which the timer is stopped.
        If itime = 100 Then
            PictureBox1.Enabled = False
            Timer1.Stop()
            Me.Visible = False
            Fm_main.Visible = True
        End If
        itime += 1
    End Sub
    Sub S_upMDB()
        ' Validate commits the focused control's value and each EndEdit commits the row being
        ' edited; without them, UpdateAll would not write an in-progress edit.
        Me.Validate()
        Me.K155BindingSource.EndEdit()
        Me.KshBindingSource.EndEdit()
        Me.KgdBindingSource.EndEdit()
        Me.KjsBindingSource.EndEdit()
        Me.KjxBindingSource.EndEdit()
        Me.KsdBindingSource.EndEdit()
        Me.KbjBindingSource.EndEdit()
        Me.KtjBindingSource.EndEdit()
        Me.KhbBindingSource.EndEdit()
        Me.KsxBindingSource.EndEdit()
        Me.KgxBindingSource.EndEdit()
        Me.KlnBindingSource.EndEdit()
        Me.KhebeiBindingSource.EndEdit()
        Me.TableAdapterManager.UpdateAll(Me.Kx5DataSet)
    End Sub
    Sub S_updataNavigate(ByVal s As Integer)
        Rch_Upward.Text = Nothing
        Try
            ' F_upDataUrl(s) returns one URL per product, picked by lot; a malformed URL throws
            ' here and shows the retry text on Fm_main.
            Web_dataup.Navigate(New Uri(KFUN.F_upDataUrl(s)(lot)))
        Catch ex As Exception
            Fm_main.lb_wning.Text = "连接异常,重试中..."
        End Try
    End Sub
    Sub S_upSoft()
        Fm_main.Text = SoftName + Space(1) & "v" + SoftVersion
        Dim url As String = KFUN.F_softVesionUpName()(lot)
        Dim update_url = My.Settings.UpdateUrl + "sfvsion.htm"
        Dim reg_s, reg_val As String
        ' Matches the product name, one whitespace, "v", then digits, any one non-space character
        ' and two or more digits, e.g. "name v9.05"; reg_val then pulls out "9.05".
        reg_s = url + "\s{1}" + "v" + "\d{1,}\S{1}\d{2,}"
        reg_val = "\d{1,}\S{1}\d{2,}"
        Dim match_s As System.Text.RegularExpressions.Match = Nothing
        Dim match_val As System.Text.RegularExpressions.Match = Nothing
        Dim res_s As String = ""
        Dim version_new As String = ""
        Dim strGetHtmlCode As System.Net.HttpWebRequest = Nothing
        Dim webpageRes As System.Net.HttpWebResponse = Nothing
        Dim getHtmlStream As System.IO.Stream = Nothing
        Dim srhtml As System.IO.StreamReader = Nothing
        Try
            strGetHtmlCode = Net.WebRequest.Create(update_url)
            webpageRes = strGetHtmlCode.GetResponse
            If (webpageRes.StatusCode = Net.HttpStatusCode.OK) Then
                getHtmlStream = webpageRes.GetResponseStream
            End If
            ' If the status is not OK, getHtmlStream stays Nothing and the StreamReader
            ' constructor throws; the empty Catch then leaves version_new empty and no message is
            ' shown.
            srhtml = New System.IO.StreamReader(getHtmlStream)
            ' Every line is scanned, so version_new ends up holding the value from the last
            ' matching line, and only the first match on each line is used.
            While srhtml.Peek >= 0
                res_s = srhtml.ReadLine
                match_s = System.Text.RegularExpressions.Regex.Match(res_s, reg_s)
                If match_s.Success Then
                    match_val = System.Text.RegularExpressions.Regex.Match(res_s, reg_val)
                    If match_val.Success Then
                        version_new = match_val.Value
                        match_val.NextMatch()
                    End If
                    match_s.NextMatch()
                End If
            End While
        Catch ex As Exception
        Finally
            If srhtml IsNot Nothing Then srhtml.Close()
            If webpageRes IsNot Nothing Then webpageRes.Close()
        End Try
        ' In VB, an empty string equals Nothing, so this skips the comparison when no version was
        ' found.
        If version_new <> Nothing Then
            ' Example: "9.05" − "8.90" gives about 0.15, so the message is shown; an equal version
            ' gives 0 and nothing is shown.
            Dim newLow As Single = CSng(version_new) - CSng(SoftVersion)
            If newLow > 0 Then
                MsgBox("星河提醒:" & vbCrLf & vbCrLf & "新版[v" & version_new & "]已发布,请及时更新!" & vbCrLf & vbCrLf & _
                       "    注册用户请从注册邮箱收取邮件;" & vbCrLf & _
                       "    试用版可从官网直接下载。", MsgBoxStyle.Information, "新版可用...")
            End If
        End If
    End Sub
    ''' <summary>
    ''' The code entered on Fm_reg counts as revoked if it equals the value stored in the registry.
    ''' Failing that, it counts as revoked if it equals a token on any line of the downloaded
    ''' regblack.htm page.
    ''' </summary>
    Sub S_regSoft()
        Dim update_swap As String = ""
        Dim rstr As String = Fm_reg.T_regcodes.Text
        Dim softfilename As String = KFUN.F_softVesionUpName()(lot)
        Dim update_url = My.Settings.UpdateUrl + "regblack.htm"
        Dim reg_key_name, reg_key_path As String
        reg_key_name = "software\microsoft\windows\CurrentVersion\" + softfilename + "\version"
        reg_key_path = "HKEY_LOCAL_MACHINE\software\microsoft\windows\CurrentVersion\" + softfilename + "\version"
        Dim novison As String = ""
        Dim reg_l, reg_s As String
        ' Tokens are either 15+ digits, "l" and 2+ digits, or "k" followed by 13 non-space
        ' characters, each starting at a word boundary; a hit needs an exact match with the whole
        ' entered code.
        reg_l = "\b\d{15,}l\d{2,}"
        reg_s = "\b[k]\S{13}"
        Dim strGetHtmlCode As System.Net.HttpWebRequest = Nothing
        Dim webpageRes As System.Net.HttpWebResponse = Nothing
        Dim getHtmlStream As System.IO.Stream = Nothing
        Dim srhtml As System.IO.StreamReader = Nothing
        Dim match_l As System.Text.RegularExpressions.Match = Nothing
        Dim match_s As System.Text.RegularExpressions.Match = Nothing
        Dim flag As Integer = 0
        Try
            ' A missing key or value yields Nothing, and any exception leaves novison as "", so
            ' the code falls through to the download.
            novison = My.Computer.Registry.GetValue(reg_key_path, "novison", Nothing)
        Catch ex As Exception
        End Try
        If novison = rstr Then
            flag = 1
        Else
            Try
                strGetHtmlCode = Net.WebRequest.Create(update_url)
                webpageRes = strGetHtmlCode.GetResponse
                If (webpageRes.StatusCode = Net.HttpStatusCode.OK) Then
                    getHtmlStream = webpageRes.GetResponseStream
                End If
                srhtml = New System.IO.StreamReader(getHtmlStream)
                While srhtml.Peek >= 0
                    update_swap = Trim(srhtml.ReadLine)
                    match_l = System.Text.RegularExpressions.Regex.Match(update_swap, reg_l)
                    match_s = System.Text.RegularExpressions.Regex.Match(update_swap, reg_s)
                    If match_l.Success Then
                        If match_l.Value = rstr Then
                            flag = 1
                            Exit While
                        End If
                        match_l.NextMatch()
                    End If
                    If match_s.Success Then
                        If match_s.Value = rstr Then
                            flag = 1
                            Exit While
                        End If
                        match_s.NextMatch()
                    End If
                End While
            Catch ex As Exception
            Finally
                If srhtml IsNot Nothing Then srhtml.Close()
                If webpageRes IsNot Nothing Then webpageRes.Close()
            End Try

            If flag > 0 Then
                ' The matched code is stored so the registry check above succeeds next time
                ' without a download.
                My.Computer.Registry.LocalMachine.CreateSubKey(reg_key_name)
                My.Computer.Registry.SetValue(reg_key_path, "novison", rstr)
            End If
        End If
        ' Both the registry path and the download path reach here; a match disables the main
        ' panels, the toolbar and both of Fm_main's timers before the notice is shown.
        If flag > 0 Then
            Fm_main.Panel1.Enabled = False
            Fm_main.Panel2.Enabled = False
            Fm_main.Panel10.Enabled = False
            Fm_main.Timer_web.Stop()
            Fm_main.TimerUp.Stop()
            Fm_main.Ts1.Enabled = False
            KFUN.S_MsgA("此机器的注册码已经注销," + vbCrLf + "如需注册,可与作者联系!")
        End If
    End Sub
End Class
