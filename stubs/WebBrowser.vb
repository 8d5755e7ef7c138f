' Stand-in for Internet Explorer's WebBrowser control, a renderer that is not rebuilt here: Mono's
' own WebBrowser has no engine on these machines. It loads a page from an http(s) URL or a file
' path, and shows it as plain text (tags removed) in a read-only text box, scrolled to the element
' whose id is the URL's fragment. An .xml file that names an xml-stylesheet is shown as that
' stylesheet's output. Document.DomDocument is the mshtml stand-in over that text.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Xsl

Namespace Stubs

    Public Class WebBrowser
        Inherits Panel

        Private ReadOnly view As New TextBox With {.Multiline = True, .ReadOnly = True, .HideSelection = False,
            .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .BackColor = Drawing.Color.White}
        Private shown As WebBrowserDocument
        Private address As Uri
        Private state As WebBrowserReadyState = WebBrowserReadyState.Uninitialized

        Public Sub New()
            Controls.Add(view)
        End Sub

        Public Property Url As Uri
            Get
                Return address
            End Get
            Set(value As Uri)
                Navigate(value.ToString)
            End Set
        End Property

        Public ReadOnly Property ReadyState As WebBrowserReadyState
            Get
                Return state
            End Get
        End Property

        Public ReadOnly Property Document As WebBrowserDocument
            Get
                Return shown
            End Get
        End Property

        ''' <summary>Loads the page and shows it; a page that cannot be loaded shows an error text.</summary>
        Public Sub Navigate(urlString As String)
            state = WebBrowserReadyState.Loading
            Dim fragment As String = ""
            Dim modified As Date = Now
            Dim page As String
            Try
                If Regex.IsMatch(urlString, "^https?://", RegexOptions.IgnoreCase) Then
                    address = New Uri(urlString)
                    fragment = Uri.UnescapeDataString(address.Fragment.TrimStart("#"c))
                    Dim request = CType(WebRequest.Create(address), HttpWebRequest)
                    request.Timeout = 30000
                    Using response = CType(request.GetResponse(), HttpWebResponse), body As New MemoryStream
                        response.GetResponseStream().CopyTo(body)
                        modified = response.LastModified
                        page = Decode(body.ToArray(), response.CharacterSet)
                    End Using
                Else
                    Dim path = urlString
                    If path.Contains("#") Then
                        fragment = path.Substring(path.IndexOf("#") + 1)
                        path = path.Substring(0, path.IndexOf("#"))
                    End If
                    path = path.Replace("\"c, IO.Path.DirectorySeparatorChar)
                    address = New UriBuilder(New Uri(IO.Path.GetFullPath(path))) With {.Fragment = fragment}.Uri
                    modified = File.GetLastWriteTime(path)
                    If path.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then
                        page = Transformed(path)
                    Else
                        page = Decode(File.ReadAllBytes(path), "")
                    End If
                End If
                ShowPage(page, fragment)
            Catch ex As Exception
                ShowPage("<p>このページは表示できません。</p><p>" & WebUtility.HtmlEncode(urlString & " : " & ex.Message) & "</p>", "")
            End Try
            shown = New WebBrowserDocument(New mshtml.HTMLDocument(view, modified.ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture)))
            state = WebBrowserReadyState.Complete
        End Sub

        ' The byte order mark, then the server's charset, then a meta charset, else UTF-8.
        Private Shared Function Decode(bytes As Byte(), charset As String) As String
            Dim name = Regex.Match(Encoding.ASCII.GetString(bytes), "charset=[""']?([\w-]+)", RegexOptions.IgnoreCase).Groups(1).Value
            If charset <> "" AndAlso Not charset.Equals("ISO-8859-1", StringComparison.OrdinalIgnoreCase) Then name = charset
            Dim enc = Encoding.UTF8
            If name <> "" Then enc = Encoding.GetEncoding(name)
            Using reader As New StreamReader(New MemoryStream(bytes), enc, True)
                Return reader.ReadToEnd()
            End Using
        End Function

        ' The output of the stylesheet that an xml-stylesheet instruction names, or the file itself.
        Private Shared Function Transformed(path As String) As String
            Dim doc As New XmlDocument
            doc.Load(path)
            Dim pi = doc.SelectSingleNode("processing-instruction('xml-stylesheet')")
            If pi Is Nothing Then Return doc.OuterXml
            Dim xsl As New XslCompiledTransform
            xsl.Load(IO.Path.Combine(IO.Path.GetDirectoryName(path), Regex.Match(pi.Value, "href=[""'](.+?)[""']").Groups(1).Value))
            Using output As New StringWriter
                xsl.Transform(doc, Nothing, output)
                Return output.ToString
            End Using
        End Function

        Private Sub ShowPage(page As String, fragment As String)
            view.Text = PlainText(page)
            Dim at = If(fragment = "", -1, page.IndexOf("id=""" & fragment & """"))
            view.Select(If(at < 0, 0, PlainText(page.Substring(0, page.LastIndexOf("<"c, at))).Length), 0)
            view.ScrollToCaret()
        End Sub

        Private Shared Function PlainText(page As String) As String
            Dim t = Regex.Replace(page, "<(head|script|style)\b.*?</\1\s*>|<!--.*?-->", "", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            t = Regex.Replace(t, "[ \t\r\n]+", " ")
            t = Regex.Replace(t, "<(br|/?(p|div|h[1-6]|tr|li|ul|table))\b[^>]*>", vbCrLf, RegexOptions.IgnoreCase)
            t = WebUtility.HtmlDecode(Regex.Replace(t, "<[^>]*>", ""))
            Return Regex.Replace(t, " *\r\n[ \r\n]*", vbCrLf).TrimStart()
        End Function
    End Class

    ''' <summary>What WebBrowser.Document gives: the page's mshtml document.</summary>
    Public Class WebBrowserDocument

        Public ReadOnly Property DomDocument As Object

        Public Sub New(dom As Object)
            DomDocument = dom
        End Sub
    End Class
End Namespace
