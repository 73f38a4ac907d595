' Stand-in for the WebBrowser control's page engine, which Mono lacks: it is compiled into
' NewsBoard only where the build is not on Windows, and holds just the members that Form1 calls.
' It loads a page over HTTP (through the proxy that http_proxy names), parses it with
' HtmlAgilityPack, and prints a page that it is asked to open in a new window.

Public Class WebBrowser
    Private loading As Boolean
    Private loaded As HtmlDocument

    Public ReadOnly Property IsBusy() As Boolean
        Get
            Return loading
        End Get
    End Property

    Public ReadOnly Property Document() As HtmlDocument
        Get
            Return loaded
        End Get
    End Property

    Public ReadOnly Property DocumentTitle() As String
        Get
            Dim titles = loaded.GetElementsByTagName("title")
            Return If(titles.Count = 0, "", titles(0).InnerText)
        End Get
    End Property

    Public Sub Navigate(ByVal urlString As String)
        loading = True
        Task.Run(Sub() Load(urlString))
    End Sub

    Public Sub Navigate(ByVal urlString As String, ByVal newWindow As Boolean)
        Console.WriteLine("new window: " + urlString)
    End Sub

    Private Sub Load(ByVal urlString As String)
        Dim html As String
        Try
            Using client As New System.Net.WebClient With {.Encoding = System.Text.Encoding.UTF8}
                html = client.DownloadString(urlString)
            End Using
        Catch ex As Exception
            ' As a browser does, a failed load gives a page that says what failed.
            html = "<html><head><title>Cannot open the page: " + System.Net.WebUtility.HtmlEncode(ex.Message) + "</title></head><body></body></html>"
        End Try
        Dim page As New HtmlAgilityPack.HtmlDocument()
        page.LoadHtml(html)
        loaded = New HtmlDocument(page.DocumentNode)
        loading = False
    End Sub
End Class

' The document is read as its root element, with the body beside.
Public Class HtmlDocument
    Inherits HtmlElement

    Friend Sub New(ByVal root As HtmlAgilityPack.HtmlNode)
        MyBase.New(root)
    End Sub

    Public ReadOnly Property Body() As HtmlElement
        Get
            Dim bodies = GetElementsByTagName("body")
            Return If(bodies.Count = 0, Nothing, bodies(0))
        End Get
    End Property
End Class

Public Class HtmlElementCollection
    Private ReadOnly elements As New List(Of HtmlElement)

    Friend Sub New(ByVal nodes As IEnumerable(Of HtmlAgilityPack.HtmlNode))
        For Each node In nodes
            elements.Add(New HtmlElement(node))
        Next
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return elements.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As HtmlElement
        Get
            Return elements(index)
        End Get
    End Property
End Class

Public Class HtmlElement
    Private ReadOnly node As HtmlAgilityPack.HtmlNode

    Friend Sub New(ByVal node As HtmlAgilityPack.HtmlNode)
        Me.node = node
    End Sub

    ''' <summary>
    ''' The text as the real control gives it: runs of whitespace become one space, and each table
    ''' row ends its own line with CR LF.
    ''' </summary>
    Public ReadOnly Property InnerText() As String
        Get
            Dim text As New System.Text.StringBuilder()
            AppendText(node, text)
            Dim collapsed = System.Text.RegularExpressions.Regex.Replace(text.ToString(), "[ \t\r\n\f]+", " ")
            Return System.Text.RegularExpressions.Regex.Replace(collapsed, " ?\x00 ?", vbCrLf).Trim(" "c)
        End Get
    End Property

    ' Appends the node's text, and a NUL where a table row ends.
    Private Shared Sub AppendText(ByVal node As HtmlAgilityPack.HtmlNode, ByVal text As System.Text.StringBuilder)
        If node.NodeType = HtmlAgilityPack.HtmlNodeType.Text Then
            text.Append(HtmlAgilityPack.HtmlEntity.DeEntitize(node.InnerText))
        ElseIf node.NodeType = HtmlAgilityPack.HtmlNodeType.Element Then
            For Each child In node.ChildNodes
                AppendText(child, text)
            Next
            If node.Name = "tr" Then text.Append(vbNullChar)
        End If
    End Sub

    Public Function GetElementsByTagName(ByVal tagName As String) As HtmlElementCollection
        Return New HtmlElementCollection(node.Descendants(tagName))
    End Function

    Public Function GetAttribute(ByVal attributeName As String) As String
        Return node.GetAttributeValue(attributeName, "")
    End Function
End Class
