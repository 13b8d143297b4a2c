' Stand-in for Telerik UI for WinForms: the rich text editor, its ruler and ribbon, the document
' model (a document of paragraphs of text) and the HTML format provider.
Imports System.Text.RegularExpressions
Imports Telerik.WinForms.Documents.Model

Namespace Telerik.WinForms.Documents.Model.Styles

    Public Enum BuiltInStylesVersion
        Office2010
        Office2013
    End Enum

End Namespace

Namespace Telerik.WinForms.Documents.Model

    ''' <summary>A document: its paragraphs, each a line of text.</summary>
    Public Class RadDocument
        Public ReadOnly Property Paragraphs As New List(Of String)

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Paragraphs.All(Function(p) p.Length = 0)
            End Get
        End Property

        Friend Shared Function FromText(text As String) As RadDocument
            Dim d As New RadDocument()
            d.Paragraphs.AddRange(If(text, "").Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ChrW(10)))
            Return d
        End Function

        Friend Function ToText() As String
            Return String.Join(vbLf, Paragraphs)
        End Function
    End Class

End Namespace

Namespace Telerik.WinForms.Documents.FormatProviders.Html

    Public Class HtmlExportSettings
        Public Property ExportEmptyDocumentAsEmptyString As Boolean
    End Class

    ''' <summary>Reads HTML into paragraphs of text, and writes paragraphs back as HTML.</summary>
    Public Class HtmlFormatProvider
        Public ReadOnly Property ExportSettings As New HtmlExportSettings

        Public Function Import(html As String) As RadDocument
            ' Import keeps only the text, unlike Telerik's provider, which builds formatted
            ' content: tags are dropped and block tags and line breaks become paragraph ends, so
            ' bold, links, tables and styles are lost. For example, "<p>a<br>b</p><p>c</p>" splits
            ' into "", "a", "b", "c" and "", and trimming the empty ends leaves a, b, c.
            Dim s = Regex.Replace(If(html, ""), "<(head|style|script)\b.*?</\1\s*>|<!--.*?-->", "", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            s = Regex.Replace(s, "\s+", " ")
            s = Regex.Replace(s, "<br\s*/?>", vbLf, RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "</?(p|div|li|tr|h[1-6]|table|ul|ol|blockquote)\b[^>]*>", ChrW(1), RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "<[^>]*>", "")
            Dim d As New RadDocument()
            For Each block In Regex.Split(s, ChrW(1) & "+")
                For Each line In block.Split(ChrW(10))
                    d.Paragraphs.Add(Net.WebUtility.HtmlDecode(line).Replace(ChrW(160), " "c).Trim())
                Next
            Next
            While d.Paragraphs.Count > 1 AndAlso d.Paragraphs(0).Length = 0
                d.Paragraphs.RemoveAt(0)
            End While
            While d.Paragraphs.Count > 1 AndAlso d.Paragraphs(d.Paragraphs.Count - 1).Length = 0
                d.Paragraphs.RemoveAt(d.Paragraphs.Count - 1)
            End While
            Return d
        End Function

        Public Function Export(document As RadDocument) As String
            If document Is Nothing OrElse (document.IsEmpty AndAlso ExportSettings.ExportEmptyDocumentAsEmptyString) Then Return ""
            Dim sb As New Text.StringBuilder("<html><head><meta charset=""utf-8"" /></head><body>")
            For Each p In document.Paragraphs
                Dim t = Net.WebUtility.HtmlEncode(p).Replace("  ", " &nbsp;")
                sb.Append("<p>").Append(If(t.Length = 0, "&nbsp;", t)).Append("</p>")
            Next
            Return sb.Append("</body></html>").ToString()
        End Function
    End Class

End Namespace

Namespace Telerik.WinControls.UI

    ''' <summary>An editor of a document's text; Document reads and replaces what it shows.</summary>
    Public Class RadRichTextEditor
        Inherits RichTextBox
        Implements ISupportInitialize
        Public ReadOnly Property ElementTree As ComponentThemableElementTree
        Public Property BorderColor As Color
        Public Property SelectionFill As Color
        Public Property ThemeName As String

        Public Sub New()
            ElementTree = New ComponentThemableElementTree(Me)
            BorderStyle = BorderStyle.FixedSingle
        End Sub

        Public Property IsReadOnly As Boolean
            Get
                Return [ReadOnly]
            End Get
            Set(value As Boolean)
                [ReadOnly] = value
            End Set
        End Property

        Public Property Document As RadDocument
            Get
                ' Each read builds a new document from the editor's current text, so changes made
                ' to the returned document show only after it is assigned back to Document;
                ' Telerik's editor returns the document it is showing.
                Return RadDocument.FromText(Text)
            End Get
            Set(value As RadDocument)
                Text = If(value Is Nothing, "", value.ToText())
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A frame with a ruler along its top edge around the editor it holds.</summary>
    Public Class RadRichTextEditorRuler
        Inherits Panel
        Implements ISupportInitialize
        Public Property AssociatedRichTextBox As RadRichTextEditor
        Public Property ThemeName As String

        Public Sub New()
            Padding = New Padding(0, 18, 0, 0)
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            e.Control.Dock = DockStyle.Fill
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim cm = e.Graphics.DpiX / 2.54F
            Dim i = 0
            Do While i * cm / 4 < Width
                Dim x = CInt(i * cm / 4)
                e.Graphics.DrawLine(SystemPens.ControlDark, x, 17, x, If(i Mod 4 = 0, 6, If(i Mod 2 = 0, 10, 13)))
                i += 1
            Loop
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Enum ApplicationMenuStyle
        ApplicationMenu
        BackstageView
    End Enum

    ''' <summary>The ribbon above a rich text editor.</summary>
    Public Class RichTextEditorRibbonBar
        Inherits RadRibbonBar
        Public Property AssociatedRichTextEditor As RadRichTextEditor
        Public Property BuiltInStylesVersion As Telerik.WinForms.Documents.Model.Styles.BuiltInStylesVersion
        Public Property EnableKeyMap As Boolean
        Public Property ApplicationMenuStyle As ApplicationMenuStyle
    End Class

End Namespace
