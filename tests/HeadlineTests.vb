Public Class HeadlineTests
    Implements IDisposable

    Private Const First As String = "http://headlines.yahoo.co.jp/hl?a=20261215-00000001-kyodo-soci"
    Private Const Second As String = "http://headlines.yahoo.co.jp/hl?a=20261215-00000002-jij-pol"
    Private ReadOnly headlines As String = IO.Path.GetTempFileName()
    Private ReadOnly printed As New IO.StringWriter()
    Private server As Process

    Public Sub New()
        ' The second line ends in photo, so its listing entry gets a photo link before the title
        ' link.
        IO.File.WriteAllText(headlines, "20261215-00000001-kyodo-soci" & vbTab & "Snow in Tokyo" & vbTab & "First snow of the year." & vbLf &
                                        "20261215-00000002-jij-pol" & vbTab & "Budget due" & vbTab & "The cabinet meets this week." & vbTab & "photo" & vbLf)
        Console.SetOut(printed)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form1.Close()
        If server IsNot Nothing Then server.Kill() : server.WaitForExit()
        IO.File.Delete(headlines)
    End Sub

    ' Starts the stand-in news server on the port that http_proxy names.
    Private Sub StartServer()
        ' Only the port of http_proxy is used, and the server listens on every host at that port
        ' so it can answer as the proxy.
        Dim port = New Uri(Environment.GetEnvironmentVariable("http_proxy")).Port
        server = Process.Start("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NewsServer.exe") & """ """ & headlines & """ " & port)
    End Sub

    ' What a left click on the banner opens now, or "" when it opens nothing.
    Private Function LeftClickOpens() As String
        ' The buffer is cleared first so that only what this click prints is returned.
        printed.GetStringBuilder().Clear()
        DialogTests.ClickBanner(MouseButtons.Left)
        Return printed.ToString().Replace("new window: ", "").Trim()
    End Function

    Private Shared Sub RunFor(ByVal seconds As Double, ByVal done As Func(Of Boolean))
        Dim ends = DateTime.Now.AddSeconds(seconds)
        Do While DateTime.Now < ends AndAlso Not done()
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    <Fact>
    Public Sub HeadlinesScrollInTurnThenThePageLoadsAgain()
        StartServer()
        ' Each time the banner turns from all black to text, a pass begins: note what it opens.
        Dim passes As New List(Of String)
        Dim wasBlack = True
        Dim banner = Form1
        banner.WebPageScrollSpeed = 60
        AddHandler banner.Timer2.Tick, Sub()
                                          Dim board = CType(banner.PictureBox1.Image, Bitmap)
                                          ' A pass is detected when row 20 changes from all black
                                          ' across x 0 to 599 to holding any other colour.
                                          Dim black = Enumerable.Range(0, 600).All(Function(x) board.GetPixel(x, 20).ToArgb() = Color.Black.ToArgb())
                                          If wasBlack AndAlso Not black Then passes.Add(LeftClickOpens())
                                          wasBlack = black
                                      End Sub
        banner.Show()
        RunFor(30, Function() passes.Count >= 5)
        ' The expected order is each headline for two passes in turn, then the first again once
        ' the list starts over.
        Assert.Equal({First, First, Second, Second, First}, passes.Take(5))
    End Sub

    <Fact>
    Public Sub FailedLoadIsRetriedUntilThePageComes()
        Form1.Show()
        ' Five seconds with no server let the first load fail, so a click has nothing to open.
        RunFor(5, Function() False)
        Assert.Equal("", LeftClickOpens())
        StartServer()
        ' Clicks are polled for up to 15 seconds until a retried load succeeds.
        RunFor(15, Function() LeftClickOpens() <> "")
        Assert.Equal(First, LeftClickOpens())
    End Sub

    <Fact>
    Public Sub MiddleClickOpensThePortal()
        Form1.Show()
        DialogTests.ClickBanner(MouseButtons.Middle)
        Assert.Equal("new window: http://www.yahoo.co.jp/", printed.ToString().Trim())
    End Sub
End Class
