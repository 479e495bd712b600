<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'What the tests share: a copy of kx5.mdb, the update server's pages on 127.0.0.1, and message boxes
'closed as they open.
Module Helpers
    Public ReadOnly Names() As String = {"k155", "ksh", "kgd", "kjs", "kjx", "ksd", "kbj", "ktj", "khb", "ksx", "kgx", "kln", "khebei"}

    'Points the program at a copy of the shipped kx5.mdb whose tables hold issues 1 and 2, both "01 02 03 04 05".
    Sub UseDbCopy()
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "kx5.mdb"), path, True)
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & path), cmd As New Mono.Data.Sqlite.SqliteCommand("", cn)
            cn.Open()
            For Each name In Names
                cmd.CommandText = "INSERT INTO " & name & " VALUES ('1', '01 02 03 04 05'), ('2', '01 02 03 04 05')"
                cmd.ExecuteNonQuery()
            Next
        End Using
        Global.kx5.My.Settings("kx5ConnectionString") = "Data Source=" & path
    End Sub

    'Under the test host, Application.StartupPath is the host's folder: Fm_start's mdbPath is pointed at the
    'folder given, as StartupPath + "\kx5.mdb" is when kx5.exe starts from there.
    Function AtFolder(ByVal start As Fm_start, Optional ByVal folder As String = Nothing) As Fm_start
        GetType(Fm_start).GetField("mdbPath", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(start, If(folder, AppDomain.CurrentDomain.BaseDirectory) & "\kx5.mdb")
        Return start
    End Function

    'Runs the program's own entry point, with Fm_start as main form, on a thread of its own.
    Function RunProgram(ByVal boxes As List(Of String), ByVal folder As String, Optional ByRef start As Fm_start = Nothing) As Thread
        Dim made As Fm_start = Nothing, ready As New ManualResetEventSlim
        Dim t As New Thread(Sub()
                                Using New BoxCloser(boxes)
                                    made = AtFolder(Global.kx5.My.MyProject.Forms.Fm_start, folder)
                                    ready.Set()
                                    Global.kx5.My.MyApplication.Main(New String() {})
                                End Using
                            End Sub)
        t.Start()
        ready.Wait()
        start = made
        Return t
    End Function

    'Runs a test's steps on a thread of its own, whose message boxes can't meet the quit message that the
    'end of a program run posts to the thread that first used Windows Forms.
    Sub OnOwnThread(ByVal steps As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    steps()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Function WaitForm(Of T As Form)(ByVal fits As Func(Of T, Boolean), ByVal seconds As Integer) As T
        Dim till As Date = Now.AddSeconds(seconds)
        Do While Now < till
            Try
                Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault(fits)
                If f IsNot Nothing Then Return f
            Catch ex As InvalidOperationException
            End Try
            Thread.Sleep(100)
        Loop
        Return Nothing
    End Function

    'Serves the pages on 127.0.0.1 and points My.Settings.UpdateUrl at them; with no pages the port stays closed.
    Class PageServer
        Implements IDisposable
        Private ReadOnly listener As New Net.HttpListener
        Sub New(ByVal ParamArray pages() As String)
            Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            probe.Start()
            Dim url As String = "http://127.0.0.1:" & CType(probe.LocalEndpoint, Net.IPEndPoint).Port & "/softupdate/"
            probe.Stop()
            Global.kx5.My.Settings("UpdateUrl") = url
            If pages.Length = 0 Then Return
            listener.Prefixes.Add(url)
            listener.Start()
            Dim serve As New Thread(Sub()
                                        Try
                                            Do
                                                Dim c = listener.GetContext()
                                                Dim i As Integer = Array.IndexOf(pages, IO.Path.GetFileName(c.Request.Url.AbsolutePath))
                                                If i < 0 Then c.Response.StatusCode = 404 Else Dim b = Text.Encoding.UTF8.GetBytes(pages(i + 1)) : c.Response.ContentLength64 = b.Length : c.Response.OutputStream.Write(b, 0, b.Length)
                                                c.Response.Close()
                                            Loop
                                        Catch ex As Exception
                                        End Try
                                    End Sub)
            serve.IsBackground = True
            serve.Start()
        End Sub
        Sub Dispose() Implements IDisposable.Dispose
            If listener.IsListening Then listener.Close()
        End Sub
    End Class

    'Closes each message box of this thread as it opens and keeps its text.
    Class BoxCloser
        Implements IDisposable
        Private ReadOnly texts As List(Of String)
        Private WithEvents ticker As New System.Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
        Sub New(ByVal texts As List(Of String))
            Me.texts = texts
        End Sub
        Private Sub CloseBoxes() Handles ticker.Tick
            For Each f In Application.OpenForms.Cast(Of Form).Where(Function(b) b.GetType.Name = "MessageBoxForm" AndAlso Not b.InvokeRequired).ToArray()
                texts.Add(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                f.Close()
            Next
        End Sub
        Sub Dispose() Implements IDisposable.Dispose
            ticker.Dispose()
        End Sub
    End Class
End Module
