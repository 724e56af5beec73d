''' <summary>
''' Drives a Form1 window through xUnit facts against a local HttpListener that serves small HTML
''' pages from a shared name-to-markup table. Each test instance registers the base pages and shows
''' a fresh form, and Dispose closes every open form afterwards. Tests set the address box, press
''' the form's buttons or simulate Enter, then use Pumped to run the message loop until the title,
''' address text or status label shows the expected value. The server starts once, when the shared
''' fields initialize, and the page table is locked because the server thread reads it while tests
''' rewrite it.
''' </summary>
Public Class BrowserTests
    Implements IDisposable

    ''' <summary>
    ''' Keys are request paths without the leading slash, so Site &amp; "one" serves Pages("one").
    ''' </summary>
    Shared ReadOnly Pages As New Dictionary(Of String, String)
    ''' <summary>
    ''' Site is a constant, so it is already available when this initializer calls StartServer.
    ''' </summary>
    Shared ReadOnly Server As HttpListener = StartServer()
    Const Site = "http://127.0.0.1:47831/"
    ReadOnly form As Form1

    Shared Function StartServer() As HttpListener
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
        Dim listener As New HttpListener
        listener.Prefixes.Add(Site)
        listener.Start()
        ' Requests are served one at a time, so the slow page's delay also holds up any request
        ' queued behind it.
        Dim serve As New Thread(Sub()
                                    While True
                                        Dim context = listener.GetContext()
                                        ' AbsolutePath leaves out the query string, so "one?3"
                                        ' still serves page "one".
                                        Dim name = context.Request.Url.AbsolutePath.TrimStart("/"c)
                                        ' The three second delay gives
                                        ' StopOnASlowPageKeepsTheOldPage time to cancel before any
                                        ' response arrives.
                                        If name = "slow" Then Thread.Sleep(3000)
                                        Dim bytes As Byte()
                                        SyncLock Pages
                                            bytes = Encoding.UTF8.GetBytes(Pages(name))
                                        End SyncLock
                                        ' Writing fails if the browser has dropped the connection,
                                        ' for example after Stop; catching that keeps the loop
                                        ' serving later requests.
                                        Try
                                            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                                            context.Response.Close()
                                        Catch ' the browser stopped waiting
                                        End Try
                                    End While
                                End Sub)
        serve.IsBackground = True
        serve.Start()
        Return listener
    End Function

    ''' <summary>
    ''' Replacing an existing entry is how RefreshShowsAChangedTitle changes a page between loads.
    ''' </summary>
    Shared Sub Page(name As String, title As String, Optional body As String = "")
        SyncLock Pages
            Pages(name) = "<html><head><title>" & title & "</title></head><body>" & body & "</body></html>"
        End SyncLock
    End Sub

    Sub New()
        Page("one", "第一页")
        Page("two", "第二页")
        Page("slow", "慢")
        form = New Form1
        form.Show()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        ' The list copy lets forms close without changing OpenForms during the loop; this also
        ' closes windows opened by window.open.
        For Each open In Application.OpenForms.Cast(Of Form).ToList()
            open.Close()
        Next
    End Sub

    ''' <summary>
    ''' Loads finish through events on this thread, so it pumps messages every 10 ms; the last check
    ''' runs after the deadline, so a late success still counts.
    ''' </summary>
    Shared Function Pumped(condition As Func(Of Boolean), Optional milliseconds As Integer = 10000) As Boolean
        Dim clock = Stopwatch.StartNew()
        While Not condition() AndAlso clock.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return condition()
    End Function

    Sub Go(address As String)
        form.ComboBox_url.Text = address
        form.转到.PerformClick()
        Assert.True(Pumped(Function() form.label_state.Text = "完成"))
    End Sub

    <Fact>
    Sub ProgramStartsAndStaysUp()
        ' Still running after five seconds counts as staying up.
        Dim start As New ProcessStartInfo("mono", """" & GetType(Form1).Assembly.Location & """") With {.UseShellExecute = False}
        Using program = Process.Start(start)
            Assert.False(program.WaitForExit(5000))
            program.Kill()
        End Using
    End Sub

    <Fact>
    Sub GoLoadsPageIntoTitleAndAddressBox()
        Go(Site & "one")
        Assert.Equal("第一页", form.Text)
        Assert.Equal(Site & "one", form.ComboBox_url.Text)
    End Sub

    <Fact>
    Sub EnterLoadsPageAndAddressListKeepsTheLastFive()
        ' OnKeyDown is protected, so reflection delivers the synthetic Enter key.
        Dim keyDown = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For i = 1 To 6
            form.ComboBox_url.SelectedIndex = -1 ' as typing into the box does
            form.ComboBox_url.Text = Site & "one?" & i
            keyDown.Invoke(form.ComboBox_url, {New KeyEventArgs(Keys.Enter)})
            Assert.True(Pumped(Function() form.label_state.Text = "完成"))
        Next
        Assert.Equal("第一页", form.Text)
        ' Six addresses were entered and five kept; each item's last character identifies it,
        ' giving 2 to 6.
        Assert.Equal({"2", "3", "4", "5", "6"}, form.ComboBox_url.Items.Cast(Of String).Select(Function(item) item.Substring(item.Length - 1)))
    End Sub

    <Fact>
    Sub BackAndForwardFollowTheHistory()
        Go(Site & "one")
        Go(Site & "two")
        form.后退.PerformClick()
        Assert.True(Pumped(Function() form.Text = "第一页" AndAlso form.ComboBox_url.Text = Site & "one"))
        form.前进.PerformClick()
        Assert.True(Pumped(Function() form.Text = "第二页" AndAlso form.ComboBox_url.Text = Site & "two"))
    End Sub

    <Fact>
    Sub StopOnASlowPageKeepsTheOldPage()
        Go(Site & "one")
        form.ComboBox_url.Text = Site & "slow"
        form.转到.PerformClick()
        form.停止.PerformClick()
        ' Checked without pumping, so Stop must set the status at once.
        Assert.Equal("完成", form.label_state.Text)
        ' A False result means that over 4000 ms, longer than the server's delay, the title stayed
        ' on the first page.
        Assert.False(Pumped(Function() form.Text <> "第一页", 4000))
        Assert.Equal(Site & "one", form.WebBrowser1.Url.ToString)
    End Sub

    <Fact>
    Sub RefreshShowsAChangedTitle()
        Go(Site & "one")
        Page("one", "改过的第一页")
        form.刷新.PerformClick()
        Assert.True(Pumped(Function() form.Text = "改过的第一页"))
    End Sub

    <Fact>
    Sub StatusLineFollowsTheLoad()
        form.ComboBox_url.Text = Site & "two"
        form.转到.PerformClick()
        Assert.Equal("正在打开 " & Site & "two", form.label_state.Text)
        Assert.True(Pumped(Function() form.label_state.Text = "完成"))
    End Sub

    <Fact>
    Sub WindowOpenOpensANewForm1AtThatAddress()
        Page("opener", "打开者", "<script>window.open('two')</script>")
        form.ComboBox_url.Text = Site & "opener"
        form.转到.PerformClick()
        Assert.True(Pumped(Function() Application.OpenForms.Count = 2))
        Dim opened = DirectCast(Application.OpenForms(1), Form1)
        Assert.True(Pumped(Function() opened.Text = "第二页"))
        Assert.Equal(Site & "two", opened.ComboBox_url.Text)
        Assert.Equal("打开者", form.Text)
    End Sub

    <Fact>
    Sub FailedLoadsShowTheErrorAndKeepRunning()
        ' Port 1 is expected to refuse the connection; later, the space in "no host" makes the
        ' address invalid, and that error is checked without pumping.
        form.ComboBox_url.Text = "http://127.0.0.1:1/"
        form.转到.PerformClick()
        Assert.True(Pumped(Function() form.label_state.Text.Contains("refused")))
        Go(Site & "one")
        form.ComboBox_url.Text = "http://no host/"
        form.转到.PerformClick()
        Assert.Contains("Invalid URI", form.label_state.Text)
        Assert.Equal("第一页", form.Text)
    End Sub
End Class
