' Stand-in for DataDynamics.ActiveReports.Export.Pdf, which no registry serves. It hands the printed
' pages on to PDFsharp: texts, lines, section back colours and the bookmarks as nested outlines.
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace DataDynamics.ActiveReports.Export.Pdf

    Public Class PdfExport

        ''' <summary>Writes the document to filePath; "a\b" bookmarks become outline b under a, at its first page.</summary>
        Public Sub Export(ByVal document As Global.DataDynamics.ActiveReports.Document.Document, ByVal filePath As String)
            If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New IpaGothicFontResolver
            ' All text is drawn in this one 8-point face, whereas the ActiveReports PDF export
            ' uses each control's own font and size.
            Dim font As New XFont("IPAGothic", 8)
            Using pdf As New PdfDocument
                Dim outlines As New Dictionary(Of String, PdfOutline)
                For Each page In document.Pages
                    Dim target = AddPage(pdf, document)
                    Using g = XGraphics.FromPdfPage(target)
                        For Each s In page.Sections
                            If s.BackColor.A > 0 Then
                                g.DrawRectangle(New XSolidBrush(XColor.FromArgb(s.BackColor.ToArgb())),
                                    document.Margin * 72, s.Top * 72, (document.PageWidth - 2 * document.Margin) * 72, s.Height * 72)
                            End If
                            For Each item In s.Items
                                If item.IsLine Then
                                    ' Lines are always black with the default pen, whereas
                                    ' ActiveReports draws each line with its own LineColor and
                                    ' LineWeight.
                                    g.DrawLine(XPens.Black, item.Left * 72, item.Top * 72, (item.Left + item.Width) * 72, (item.Top + item.Height) * 72)
                                ElseIf item.Text <> "" Then
                                    Dim format = If(item.Alignment = TextAlignment.Right, XStringFormats.TopRight,
                                        If(item.Alignment = TextAlignment.Center, XStringFormats.TopCenter, XStringFormats.TopLeft))
                                    g.DrawString(item.Text, font, XBrushes.Black, New XRect(item.Left * 72, item.Top * 72, item.Width * 72, item.Height * 72), format)
                                End If
                            Next
                            If Not String.IsNullOrEmpty(s.Bookmark) Then AddOutline(pdf, outlines, s.Bookmark, target)
                        Next
                    End Using
                Next
                If pdf.PageCount = 0 Then AddPage(pdf, document)
                pdf.Save(filePath)
            End Using
        End Sub

        Private Shared Function AddPage(ByVal pdf As PdfDocument, ByVal document As Global.DataDynamics.ActiveReports.Document.Document) As PdfPage
            Dim page = pdf.AddPage()
            page.Width = XUnit.FromInch(document.PageWidth)
            page.Height = XUnit.FromInch(document.PageHeight)
            Return page
        End Function

        Private Shared Sub AddOutline(ByVal pdf As PdfDocument, ByVal outlines As Dictionary(Of String, PdfOutline), ByVal bookmark As String, ByVal page As PdfPage)
            Dim parent = pdf.Outlines
            Dim path = ""
            For Each part In bookmark.Split("\"c)
                path &= "\" & part
                If Not outlines.ContainsKey(path) Then outlines(path) = parent.Add(part, page, True)
                parent = outlines(path).Outlines
            Next
        End Sub

    End Class

    ''' <summary>Every face comes from Debian's fonts-ipafont-gothic, which holds the Japanese glyphs.</summary>
    Friend Class IpaGothicFontResolver
        Implements IFontResolver

        Public Function ResolveTypeface(ByVal familyName As String, ByVal isBold As Boolean, ByVal isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo("IPAGothic")
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes("/usr/share/fonts/opentype/ipafont-gothic/ipag.ttf")
        End Function
    End Class

End Namespace
