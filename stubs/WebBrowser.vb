' Stand-in for the engine of Internet Explorer behind the Windows Forms WebBrowser control, which Mono lacks.
' It renders nothing: it reads the page with HtmlAgilityPack, gives the program the few DOM members that it
' calls, and shows the source of the frame FCONTENT's page (or of the page itself, where it has no such
' frame) as plain read-only text, written anew when a field changes.
Imports System.Net
Imports HtmlAgilityPack

Namespace norbelor

    Public Class WebBrowser
        Inherits System.Windows.Forms.TextBox

        Public Property Document As HtmlPage

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            ScrollBars = System.Windows.Forms.ScrollBars.Both
        End Sub

        ' url is an http: or file: address, or a path taken from the current folder.
        Public Sub Navigate(url As String)
            Document = New HtmlPage(New Uri(New Uri(Environment.CurrentDirectory & "/"), url), AddressOf ShowSource)
            ShowSource()
        End Sub

        Private Sub ShowSource()
            Dim page As HtmlPage = Nothing
            If Not Document.FramesByName.TryGetValue("FCONTENT", page) Then page = Document
            Text = page.Html.DocumentNode.OuterHtml
        End Sub
    End Class

    ''' <summary>
    ''' A page as the program reaches it. Document and DomDocument lead to the page itself, and frames(name)
    ''' to the page that the frame's src names.
    ''' </summary>
    Public Class HtmlPage
        Friend ReadOnly Html As New HtmlDocument
        Friend ReadOnly FramesByName As New Dictionary(Of String, HtmlPage)
        Private ReadOnly changed As Action

        Friend Sub New(address As Uri, changed As Action)
            Me.changed = changed
            Using client As New WebClient With {.Encoding = Text.Encoding.UTF8}
                Html.LoadHtml(client.DownloadString(address))
            End Using
            For Each frame In If(Html.DocumentNode.SelectNodes("//frame[@name]"), Enumerable.Empty(Of HtmlNode))
                FramesByName(frame.GetAttributeValue("name", "")) = New HtmlPage(New Uri(address, frame.GetAttributeValue("src", "")), changed)
            Next
        End Sub

        Public ReadOnly Property Document As HtmlPage
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property DomDocument As HtmlPage
            Get
                Return Me
            End Get
        End Property

        Public Function frames(name As String) As HtmlPage
            Return FramesByName(name)
        End Function

        ' Nothing where the page has no form of that name.
        Public Function Forms(name As String) As HtmlForm
            Dim node = Html.DocumentNode.SelectSingleNode("//form[@name='" & name & "']")
            If node Is Nothing Then Return Nothing
            Dim form As New HtmlForm
            For Each field In If(node.SelectNodes(".//input|.//select|.//textarea|.//button"), Enumerable.Empty(Of HtmlNode))
                form.elements.Add(New HtmlField(field, changed))
            Next
            Return form
        End Function
    End Class

    Public Class HtmlForm
        Public ReadOnly Property elements As New HtmlElements
    End Class

    ''' <summary>A form's fields in the page's order.</summary>
    Public Class HtmlElements
        Inherits List(Of HtmlField)

        Public ReadOnly Property length As Integer
            Get
                Return Count
            End Get
        End Property
    End Class

    Public Class HtmlField
        Private ReadOnly node As HtmlNode
        Private ReadOnly changed As Action
        Public ReadOnly Property style As HtmlStyle

        Friend Sub New(node As HtmlNode, changed As Action)
            Me.node = node
            Me.changed = changed
            style = New HtmlStyle(node, changed)
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return node.GetAttributeValue("name", "")
            End Get
        End Property

        Public Property Value As String
            Get
                Return node.GetAttributeValue("value", "")
            End Get
            Set(value As String)
                node.SetAttributeValue("value", value)
                changed()
            End Set
        End Property
    End Class

    ''' <summary>A field's style, kept in its style attribute; only the colour is read and written.</summary>
    Public Class HtmlStyle
        Private ReadOnly node As HtmlNode
        Private ReadOnly changed As Action

        Friend Sub New(node As HtmlNode, changed As Action)
            Me.node = node
            Me.changed = changed
        End Sub

        Public Property color As String
            Get
                Return node.GetAttributeValue("style", "").Replace("color:", "")
            End Get
            Set(value As String)
                If value = "" Then node.Attributes.Remove("style") Else node.SetAttributeValue("style", "color:" & value)
                changed()
            End Set
        End Property
    End Class

End Namespace
