' Stand-in for Telerik UI for WinForms: export of a grid's shown rows to CSV, text, XLSX and PDF files.
Imports System.IO
Imports System.Text
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Export

Namespace Telerik.WinControls.UI.Export

    Public Enum HiddenOption
        DoNotExport
        ExportAlways
        ExportAsHidden
    End Enum

    Public Enum SummariesOption
        ExportAll
        ExportOnlyTop
        ExportOnlyBottom
        DoNotExport
    End Enum

End Namespace

Namespace Telerik.WinControls.Export

    Public Enum SpreadExportFormat
        Xlsx
        Csv
        Txt
        Pdf
    End Enum

    Public Enum FileExportMode
        NewSheetInExistingFile
        CreateOrOverrideFile
    End Enum

    Public Enum PagingExportOption
        CurrentPageOnly
        AllPages
    End Enum

    Public Enum LogoLayout
        None
        Fit
        Stretch
    End Enum

    Public Class SpreadExportRenderer
    End Class

    Public Class PdfExportRenderer
    End Class

    ''' <summary>What every export takes from the grid: the header texts, then one line per shown row and totals row.</summary>
    Public MustInherit Class GridViewExportBase
        Public Property RadGridViewToExport As RadGridView
        Public Property ExportVisualSettings As Boolean
        Public Property HiddenColumnOption As HiddenOption
        Public Property PagingExportOption As PagingExportOption
        Public Property SummariesExportOption As SummariesOption = SummariesOption.ExportAll

        Protected Sub New(grid As RadGridView)
            RadGridViewToExport = grid
        End Sub

        Protected Function Table() As List(Of String())
            Dim t = RadGridViewToExport.MasterTemplate
            ' HiddenOption.ExportAsHidden is treated here like ExportAlways, so hidden columns
            ' come out as ordinary shown columns; Telerik's export keeps such columns hidden in
            ' the file.
            Dim cols = t.Columns.Where(Function(c) c.IsVisible OrElse HiddenColumnOption <> HiddenOption.DoNotExport).ToList()
            Dim result As New List(Of String()) From {cols.Select(Function(c) c.HeaderText).ToArray()}
            Dim rows As IEnumerable(Of GridViewRowInfo) = t.DataRowsInView()
            If SummariesExportOption = SummariesOption.ExportAll OrElse SummariesExportOption = SummariesOption.ExportOnlyTop Then rows = t.SummaryRowInfos(t.SummaryRowsTop).Cast(Of GridViewRowInfo)().Concat(rows)
            If SummariesExportOption = SummariesOption.ExportAll OrElse SummariesExportOption = SummariesOption.ExportOnlyBottom Then rows = rows.Concat(t.SummaryRowInfos(t.SummaryRowsBottom).Cast(Of GridViewRowInfo)())
            For Each r In rows
                result.Add(cols.Select(Function(c) If(TypeOf r Is GridViewSummaryRowInfo, CStr(r.GetValue(c)), c.FormatValue(r.GetValue(c)))).ToArray())
            Next
            Return result
        End Function
    End Class

    Public Class GridViewSpreadExport
        Inherits GridViewExportBase
        Public Property ExportFormat As SpreadExportFormat = SpreadExportFormat.Xlsx
        Public Property FileExportMode As FileExportMode
        Public Property FreezeHeaderRow As Boolean
        Public Property SheetName As String = "Sheet1"

        Public Sub New(grid As RadGridView)
            MyBase.New(grid)
        End Sub

        ''' <summary>
        ''' The renderer argument is never read here: this stub writes the CSV, text or XLSX bytes
        ''' itself, whereas Telerik's export does its writing through the renderer.
        ''' ExportVisualSettings, FreezeHeaderRow, FileExportMode and PagingExportOption are not
        ''' read either. So each XLSX is a new one-sheet workbook of plain text cells, with no
        ''' styles and no frozen header row, and no sheet is added to an existing file.
        ''' </summary>
        Public Sub RunExport(stream As Stream, renderer As SpreadExportRenderer)
            Dim rows = Table()
            If ExportFormat = SpreadExportFormat.Xlsx Then
                WriteXlsx(stream, rows)
                Return
            End If
            Dim sep = If(ExportFormat = SpreadExportFormat.Csv, ",", vbTab)
            Dim w As New StreamWriter(stream, New UTF8Encoding(True))
            For Each r In rows
                w.WriteLine(String.Join(sep, r.Select(Function(v) If(sep = "," AndAlso (v.Contains(",") OrElse v.Contains("""") OrElse v.Contains(vbLf)), """" & v.Replace("""", """""") & """", v))))
            Next
            w.Flush()
        End Sub

        Private Sub WriteXlsx(stream As Stream, rows As List(Of String()))
            Dim x = Function(v As String) Security.SecurityElement.Escape(v)
            Dim sheet As New StringBuilder("<?xml version=""1.0"" encoding=""UTF-8""?><worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>")
            For Each r In rows
                sheet.Append("<row>")
                For Each v In r
                    sheet.Append("<c t=""inlineStr""><is><t>").Append(x(v)).Append("</t></is></c>")
                Next
                sheet.Append("</row>")
            Next
            sheet.Append("</sheetData></worksheet>")
            Dim zip As New StoredZip(stream)
            zip.Add("[Content_Types].xml", "<?xml version=""1.0"" encoding=""UTF-8""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>")
            zip.Add("_rels/.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/></Relationships>")
            zip.Add("xl/workbook.xml", "<?xml version=""1.0"" encoding=""UTF-8""?><workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships""><sheets><sheet name=""" & x(SheetName) & """ sheetId=""1"" r:id=""rId1""/></sheets></workbook>")
            zip.Add("xl/_rels/workbook.xml.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>")
            zip.Add("xl/worksheets/sheet1.xml", sheet.ToString())
            zip.Finish()
        End Sub
    End Class

    ''' <summary>Writes a zip archive whose entries are stored uncompressed.</summary>
    Friend Class StoredZip
        Private ReadOnly out As Stream
        Private ReadOnly central As New MemoryStream()
        Private count As Integer
        Private Shared ReadOnly crcTable As UInteger() = Enumerable.Range(0, 256).Select(Function(n)
                                                                                             Dim c = CUInt(n)
                                                                                             For k = 0 To 7
                                                                                                 c = If((c And 1UI) <> 0, &HEDB88320UI Xor (c >> 1), c >> 1)
                                                                                             Next
                                                                                             Return c
                                                                                         End Function).ToArray()
        Friend Sub New(out As Stream)
            Me.out = out
        End Sub
        Friend Sub Add(name As String, text As String)
            Dim data = Encoding.UTF8.GetBytes(text), n = Encoding.UTF8.GetBytes(name)
            Dim crc = UInteger.MaxValue
            For Each b In data
                crc = crcTable(CInt((crc Xor b) And &HFFUI)) Xor (crc >> 8)
            Next
            crc = Not crc
            Dim offset = CUInt(out.Position)
            Dim lw As New BinaryWriter(out)
            lw.Write(&H4034B50UI) : lw.Write(CUShort(20)) : lw.Write(CUShort(0)) : lw.Write(CUShort(0)) : lw.Write(&H210000UI)
            lw.Write(crc) : lw.Write(CUInt(data.Length)) : lw.Write(CUInt(data.Length)) : lw.Write(CUShort(n.Length)) : lw.Write(CUShort(0))
            lw.Write(n) : lw.Write(data) : lw.Flush()
            Dim cw As New BinaryWriter(central)
            cw.Write(&H2014B50UI) : cw.Write(CUShort(20)) : cw.Write(CUShort(20)) : cw.Write(CUShort(0)) : cw.Write(CUShort(0)) : cw.Write(&H210000UI)
            cw.Write(crc) : cw.Write(CUInt(data.Length)) : cw.Write(CUInt(data.Length)) : cw.Write(CUShort(n.Length))
            cw.Write(CUShort(0)) : cw.Write(CUShort(0)) : cw.Write(CUShort(0)) : cw.Write(CUShort(0)) : cw.Write(0UI) : cw.Write(offset) : cw.Write(n)
            cw.Flush()
            count += 1
        End Sub
        Friend Sub Finish()
            Dim start = CUInt(out.Position)
            central.WriteTo(out)
            Dim w As New BinaryWriter(out)
            w.Write(&H6054B50UI) : w.Write(CUShort(0)) : w.Write(CUShort(0)) : w.Write(CUShort(count)) : w.Write(CUShort(count))
            w.Write(CUInt(central.Length)) : w.Write(start) : w.Write(CUShort(0))
            w.Flush()
        End Sub
    End Class

    ''' <summary>Writes the rows as lines of monospaced text on PDF pages.</summary>
    Public Class GridViewPdfExport
        Inherits GridViewExportBase
        Public Property FitToPageWidth As Boolean
        Public Property ShowHeaderAndFooter As Boolean
        Public Property Logo As Image
        Public Property LogoAlignment As ContentAlignment
        Public Property LogoLayout As LogoLayout
        Public Property Scale As Double = 1
        Public Property PageSize As SizeF

        Public Sub New(grid As RadGridView)
            MyBase.New(grid)
        End Sub

        ''' <summary>
        ''' The renderer, Logo, LogoAlignment and LogoLayout are never read here, so no logo is
        ''' drawn as it is in Telerik's PDF export. ShowHeaderAndFooter only puts the grid's Name as
        ''' the first line of each page.
        ''' </summary>
        Public Sub RunExport(stream As Stream, renderer As PdfExportRenderer)
            Dim rows = Table()
            ' PageSize is in millimetres (A4 when unset); the text is no smaller than 6 pt, the columns that don't fit
            ' across a page go on to pages of their own, and every page repeats the header row.
            Dim w = If(PageSize.Width > 0, PageSize.Width * 72 / 25.4, 595.0), h = If(PageSize.Height > 0, PageSize.Height * 72 / 25.4, 842.0)
            Dim widths = Enumerable.Range(0, rows(0).Length).Select(Function(i) rows.Max(Function(r) r(i).Length)).ToArray()
            Dim size = 9 * Math.Max(0.2, Scale)
            If FitToPageWidth Then size = Math.Max(6, Math.Min(size, (w - 60) / ((widths.Sum() + 2 * widths.Length) * 0.6)))
            Dim across = CInt(Math.Floor((w - 60) / (size * 0.6)))
            Dim bands As New List(Of List(Of Integer))
            For i = 0 To widths.Length - 1
                widths(i) = Math.Min(widths(i), across)
                If bands.Count = 0 OrElse bands.Last().Sum(Function(c) widths(c) + 2) + widths(i) > across Then bands.Add(New List(Of Integer))
                bands.Last().Add(i)
            Next
            Dim perPage = Math.Max(1, CInt(Math.Floor((h - 60) / (size * 1.2))) - If(ShowHeaderAndFooter, 2, 1))
            Dim pages As New List(Of List(Of String))
            For Each band In bands
                Dim lines = rows.Select(Function(r) String.Join("  ", band.Select(Function(i) If(r(i).Length > widths(i), r(i).Substring(0, widths(i)), r(i).PadRight(widths(i)))))).ToList()
                For p = 0 To Math.Max(0, lines.Count - 2) \ perPage
                    Dim page = lines.Take(1).Concat(lines.Skip(1 + p * perPage).Take(perPage)).ToList()
                    If ShowHeaderAndFooter Then page.Insert(0, RadGridViewToExport.Name)
                    pages.Add(page)
                Next
            Next
            Dim objects As New List(Of String) From {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [" & String.Join(" ", pages.Select(Function(p, i) (4 + i * 2) & " 0 R")) & "] /Count " & pages.Count & " >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>"}
            Dim inv = Globalization.CultureInfo.InvariantCulture
            For Each p In pages
                Dim content As New StringBuilder(String.Format(inv, "BT /F1 {0:0.##} Tf {1:0.##} TL 30 {2:0.##} Td ", size, size * 1.2, h - 30 - size))
                For Each l In p
                    content.Append("(").Append(l.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")).Append(") Tj T* ")
                Next
                content.Append("ET")
                objects.Add(String.Format(inv, "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {0:0.##} {1:0.##}] /Resources << /Font << /F1 3 0 R >> >> /Contents {2} 0 R >>", w, h, objects.Count + 2))
                objects.Add("<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content.ToString() & vbLf & "endstream")
            Next
            Dim body As New MemoryStream()
            Dim put = Sub(s As String)
                          Dim b = s.Select(Function(ch) If(AscW(ch) < 256, CByte(AscW(ch)), CByte(63))).ToArray()
                          body.Write(b, 0, b.Length)
                      End Sub
            put("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Long)
            For i = 0 To objects.Count - 1
                offsets.Add(body.Position)
                put((i + 1) & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
            Next
            Dim xref = body.Position
            put("xref" & vbLf & "0 " & (objects.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each o In offsets
                put(o.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            put("trailer" & vbLf & "<< /Size " & (objects.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF")
            body.WriteTo(stream)
        End Sub
    End Class

End Namespace
