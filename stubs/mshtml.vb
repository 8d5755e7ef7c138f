' Stand-in for the part of Internet Explorer's mshtml DOM that Form1 calls (no package serves
' mshtml, and Mono's WebBrowser has no DOM). The document is the text that Stubs.WebBrowser shows;
' a text range is a start and an end in that text.
Imports System.Windows.Forms

Namespace mshtml

    Public Interface IHTMLDocument2
        ReadOnly Property lastModified As String
    End Interface

    Public Interface IHTMLBodyElement
        Function createTextRange() As IHTMLTxtRange
    End Interface

    Public Interface IHTMLTxtRange
        ReadOnly Property text As String
        Function moveStart(Unit As String, Optional Count As Integer = 1) As Integer
        Function moveEnd(Unit As String, Optional Count As Integer = 1) As Integer
        Function findText([String] As String, Optional Count As Integer = 1073741823, Optional Flags As Integer = 0) As Boolean
        Sub scrollIntoView(Optional fStart As Boolean = True)
        Sub [select]()
    End Interface

    Public Class HTMLDocument
        Implements IHTMLDocument2

        Private ReadOnly view As TextBoxBase
        Private ReadOnly modified As String

        Public Sub New(view As TextBoxBase, modified As String)
            Me.view = view
            Me.modified = modified
        End Sub

        ''' <summary>"MM/dd/yyyy HH:mm:ss", as Internet Explorer gives it.</summary>
        Public ReadOnly Property lastModified As String Implements IHTMLDocument2.lastModified
            Get
                Return modified
            End Get
        End Property

        Public ReadOnly Property body As HTMLBody
            Get
                Return New HTMLBody(view)
            End Get
        End Property

        Public ReadOnly Property selection As HTMLSelectionObject
            Get
                Return New HTMLSelectionObject(view)
            End Get
        End Property
    End Class

    Public Class HTMLBody
        Implements IHTMLBodyElement

        Private ReadOnly view As TextBoxBase

        Public Sub New(view As TextBoxBase)
            Me.view = view
        End Sub

        Public Function createTextRange() As IHTMLTxtRange Implements IHTMLBodyElement.createTextRange
            Return New HTMLTxtRange(view, 0, view.TextLength)
        End Function
    End Class

    Public Class HTMLSelectionObject

        Private ReadOnly view As TextBoxBase

        Public Sub New(view As TextBoxBase)
            Me.view = view
        End Sub

        Public Function createRange() As Object
            Return New HTMLTxtRange(view, view.SelectionStart, view.SelectionStart + view.SelectionLength)
        End Function
    End Class

    Public Class HTMLTxtRange
        Implements IHTMLTxtRange

        Private ReadOnly view As TextBoxBase
        Private first As Integer
        Private last As Integer

        Public Sub New(view As TextBoxBase, first As Integer, last As Integer)
            Me.view = view
            Me.first = first
            Me.last = last
        End Sub

        Public ReadOnly Property text As String Implements IHTMLTxtRange.text
            Get
                If first = last Then Return Nothing
                Return view.Text.Substring(first, last - first)
            End Get
        End Property

        ' "textedit" moves to the start (count < 0) or the end of the text; "character" moves by
        ' count. A start past the end, or an end before the start, collapses the range there.
        Private Function Moved(position As Integer, unit As String, count As Integer) As Integer
            If unit = "textedit" Then Return If(count < 0, 0, view.TextLength)
            Return Math.Max(0, Math.Min(view.TextLength, position + count))
        End Function

        Public Function moveStart(Unit As String, Optional Count As Integer = 1) As Integer Implements IHTMLTxtRange.moveStart
            Dim before = first
            first = Moved(first, Unit, Count)
            last = Math.Max(first, last)
            Return first - before
        End Function

        Public Function moveEnd(Unit As String, Optional Count As Integer = 1) As Integer Implements IHTMLTxtRange.moveEnd
            Dim before = last
            last = Moved(last, Unit, Count)
            first = Math.Min(first, last)
            Return last - before
        End Function

        ''' <summary>
        ''' Searches within the range, forwards for a positive count and backwards for a negative
        ''' one, ignoring case; when found, the range becomes the match.
        ''' </summary>
        Public Function findText([String] As String, Optional Count As Integer = 1073741823, Optional Flags As Integer = 0) As Boolean Implements IHTMLTxtRange.findText
            If [String].Length = 0 OrElse last - first < [String].Length Then Return False
            Dim found As Integer
            If Count < 0 Then
                found = view.Text.LastIndexOf([String], last - 1, last - first, StringComparison.OrdinalIgnoreCase)
            Else
                found = view.Text.IndexOf([String], first, last - first, StringComparison.OrdinalIgnoreCase)
            End If
            If found < 0 Then Return False
            first = found
            last = found + [String].Length
            Return True
        End Function

        Public Sub scrollIntoView(Optional fStart As Boolean = True) Implements IHTMLTxtRange.scrollIntoView
            view.Select(If(fStart, first, last), 0)
            view.ScrollToCaret()
        End Sub

        Public Sub [select]() Implements IHTMLTxtRange.select
            view.Select(first, last - first)
        End Sub
    End Class
End Namespace
