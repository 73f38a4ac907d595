''' <summary>
''' Shows a scrolling ticker of news headlines scraped from a web page. Form1_Load creates the
''' drawing surfaces and calls LoadWebPage, which navigates the hidden browser and starts Timer1 to
''' poll until the page is ready. Timer1 gathers the page's tables and calls PrintString, which
''' searches them from WebPageTableIndex onward for a headline and renders it into MessageBitmap
''' through DrawString. Timer2 copies a moving 600-pixel window of that bitmap into PictureBox1.
''' After WebPageScrollNumMax passes it moves to the next table, and it reloads the page when no
''' headline remains.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Pixels the text advances on each Timer2 tick.
    ''' </summary>
    Public WebPageScrollSpeed As Integer = 4
    ''' <summary>
    ''' Full passes each headline scrolls before the next one is shown.
    ''' </summary>
    Public WebPageScrollNumMax As Integer = 2
    Public YahooNews As New WebBrowser
    Dim MessageBitmap As Bitmap
    Dim Message As Graphics
    Dim MessageBoardBitmap As Bitmap
    Dim MessageBoard As Graphics
    ''' <summary>
    ''' Gives Message a first Graphics, so DrawString can measure with it and dispose it on the
    ''' first headline.
    ''' </summary>
    Dim tempControl As New Control
    Dim myFont As Font
    Dim WebPageText As String
    Dim WebPageTextLength As Integer
    Dim WebPageTextPosition As Integer
    Dim WebPageTables As HtmlElementCollection
    Dim NewsTitle As String
    Dim NewsDocument As String
    Dim WebPageLink As String = ""
    Dim WebPageTableIndex As Integer
    Dim WebPageScrollNum As Integer

    Private Sub LoadWebPage()
        WebPageTableIndex = 0
        YahooNews.Navigate("http://backnumber.dailynews.yahoo.co.jp/?t=d&b=1")
        Timer1.Start()
    End Sub

    Private Function PrintString() As Boolean
        WebPageTextPosition = 0
        WebPageScrollNum = 0
        ' Resumes at the current index rather than zero, so after Timer2 increments it the search
        ' continues past the headline just shown. On success the index stays on the matched table.
        For WebPageTableIndex = WebPageTableIndex To WebPageTables.Count - 1
            If Not WebPageTables(WebPageTableIndex).InnerText = Nothing Then
                ' Only tables with no nested table are examined, which skips outer layout tables.
                If WebPageTables(WebPageTableIndex).GetElementsByTagName("table").Count = 0 Then
                    Dim elements = WebPageTables(WebPageTableIndex).GetElementsByTagName("a")
                    If (elements.Count > 0) Then
                        Dim nextPage As String = elements.Item(0).GetAttribute("href")
                        ' When the first link matches the view pattern, the headline link must be
                        ' the second anchor. Otherwise the first anchor itself must be the
                        ' headline link.
                        If (System.Text.RegularExpressions.Regex.IsMatch(nextPage, "http://headlines.yahoo.co.jp/hl\?a=\d\d\d\d\d\d\d\d.*\.view.*")) Then
                            If (elements.Count > 1) Then
                                nextPage = elements.Item(1).GetAttribute("href")
                                If (System.Text.RegularExpressions.Regex.IsMatch(nextPage, "http://headlines.yahoo.co.jp/hl\?a=\d\d\d\d\d\d\d\d")) Then
                                    Dim m As System.Text.RegularExpressions.Match
                                    ' Title and body are the first two newline-terminated lines of
                                    ' the table text. Whitespace becomes spaces so each part draws
                                    ' as a single line.
                                    m = System.Text.RegularExpressions.Regex.Match(WebPageTables(WebPageTableIndex).InnerText, "(.*)\n(.*)\n")
                                    If m.Success Then
                                        WebPageLink = nextPage
                                        NewsTitle = System.Text.RegularExpressions.Regex.Replace(m.Result("$1"), "\s", " ")
                                        NewsDocument = System.Text.RegularExpressions.Regex.Replace(m.Result("$2"), "\s", " ")
                                        DrawString()
                                        Return True
                                    End If
                                End If
                            End If
                        ElseIf (System.Text.RegularExpressions.Regex.IsMatch(nextPage, "http://headlines.yahoo.co.jp/hl\?a=\d\d\d\d\d\d\d\d")) Then
                            Dim m As System.Text.RegularExpressions.Match
                            m = System.Text.RegularExpressions.Regex.Match(WebPageTables(WebPageTableIndex).InnerText, "(.*)\n(.*)\n")
                            If m.Success Then
                                WebPageLink = nextPage
                                NewsTitle = System.Text.RegularExpressions.Regex.Replace(m.Result("$1"), "\s", " ")
                                NewsDocument = System.Text.RegularExpressions.Regex.Replace(m.Result("$2"), "\s", " ")
                                DrawString()
                                Return True
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' False means no further headline exists, and both callers respond by reloading the page.
        Return False
    End Function

    Private Sub DrawString()
        WebPageText = NewsTitle + "  " + NewsDocument
        ' Measured with the old Graphics, which is why disposal waits until afterwards.
        WebPageTextLength = CInt(Message.MeasureString(WebPageText, myFont).Width)
        ' The previous headline's Graphics and bitmap are done with once the new size is known.
        Message.Dispose()
        If MessageBitmap IsNot Nothing Then MessageBitmap.Dispose()
        ' The text is drawn at x=600, leaving 600 blank pixels before it and 600 after it. A text
        ' width of 800 gives a 2000-pixel bitmap.
        MessageBitmap = New Bitmap(WebPageTextLength + 1200, 40)
        Message = Graphics.FromImage(MessageBitmap)
        Message.Clear(Color.Black)
        Message.DrawString(WebPageText, myFont, Brushes.Yellow, 600, 0)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Message = tempControl.CreateGraphics()
        MessageBoardBitmap = New Bitmap(600, 40)
        MessageBoard = Graphics.FromImage(MessageBoardBitmap)
        ' The 40-pixel font height matches the 40-pixel bitmap height.
        myFont = New Font("ＭＳ ゴシック", 40, FontStyle.Regular, GraphicsUnit.Pixel)
        LoadWebPage()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Ticks are ignored until loading finishes and a body exists, so polling simply continues.
        If (Not YahooNews.IsBusy AndAlso YahooNews.Document IsNot Nothing AndAlso YahooNews.Document.Body IsNot Nothing) Then
            ' A title without "Yahoo" is treated as the wrong page and triggers a reload.
            If (System.Text.RegularExpressions.Regex.Match(YahooNews.DocumentTitle, "Yahoo").Success) Then
                Timer1.Stop()
                WebPageTables = YahooNews.Document.GetElementsByTagName("table")
                If (PrintString()) Then
                    Timer2.Start()
                Else
                    Timer1.Stop()
                    LoadWebPage()
                End If
            Else
                Timer1.Stop()
                LoadWebPage()
            End If
        End If
    End Sub

  Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Copies the 600x40 source window that starts at WebPageTextPosition, giving the leftward
        ' scroll.
        MessageBoard.DrawImage(MessageBitmap, 0, 0, New Rectangle(WebPageTextPosition, 0, 600, 40), GraphicsUnit.Pixel)
        PictureBox1.Image = MessageBoardBitmap
        WebPageTextPosition += WebPageScrollSpeed
        ' With width 800 and speed 4, a pass ends when the position reaches 1400, after 350 ticks,
        ' once the window shows only trailing blank space.
        If (WebPageTextPosition >= WebPageTextLength + 600) Then
            WebPageScrollNum += 1
            If (WebPageScrollNum >= WebPageScrollNumMax) Then
                WebPageTableIndex += 1
                ' PrintString resets the position and pass count itself, so Timer2 just keeps
                ' running on the new bitmap.
                If (PrintString()) Then
                Else
                    Timer2.Stop()
                    LoadWebPage()
                End If
            Else
                WebPageTextPosition = 0
            End If
        End If
    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            If (WebPageLink <> "") Then
                ' Passing True opens the link in a new browser window rather than replacing the
                ' scraped page.
                YahooNews.Navigate(WebPageLink, True)
            End If
        ElseIf (e.Button = Windows.Forms.MouseButtons.Right) Then
            Dialog1.ShowDialog()
        ElseIf (e.Button = Windows.Forms.MouseButtons.Middle) Then
            YahooNews.Navigate("http://www.yahoo.co.jp/", True)
        End If
    End Sub
End Class
