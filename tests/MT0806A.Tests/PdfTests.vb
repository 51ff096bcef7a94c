' The PDF export with its bookmarks, and the start's 印刷 button.
Imports DataDynamics.ActiveReports.Export.Pdf
Imports PdfSharp.Pdf.IO

Public Class PdfTests

    <Fact>
    Public Sub Export_nests_supplier_outlines_under_store_outlines()
        Dim ds = NewData()
        For Each tenpo In {1, 2}
            For Each siirecd In {100, 200}
                ' ZAN is 1,000 or 2,000 and SIIRE is 12,345×store + supplier. Store 1/supplier 100
                ' gives 12,445, store 2/supplier 200 gives 24,890, and 1,000 + 12,445 = 13,445.
                AddRow(ds, tenpo, siirecd, 0, "ZAN", 1000D * tenpo)
                AddRow(ds, tenpo, siirecd, 2, "SIIRE", 12345D * tenpo + siirecd)
                AddRow(ds, tenpo, siirecd, 2, "HARAI", 1D)
            Next
        Next
        Setup(ds)
        Dim pdfPath = Path.Combine(Folder, "export.pdf")
        Dim pdf As New PdfExport
        pdf.Export(RunReport(), pdfPath)

        Dim outlines = PdfReader.Open(pdfPath, PdfDocumentOpenMode.Import).Outlines
        Assert.Equal({"(店舗：1)本店", "(店舗：2)駅前店"}, outlines.Select(Function(o) o.Title))
        ' outlines(1) is store 2. Its suppliers sit under it because PdfExport splits each
        ' bookmark at "\" into nested outlines.
        Assert.Equal({"(仕入先：100)仕入先100", "(仕入先：200)仕入先200"}, outlines(1).Outlines.Select(Function(o) o.Title))
        ' This needs the pdftotext program on the PATH.
        Dim text = PdfText(pdfPath)
        Assert.Contains("12,445", text)
        Assert.Contains("24,890", text)
        Assert.Contains("13,445", text)
    End Sub

    <Fact>
    Public Sub Print_button_writes_the_ledger_pdf_into_the_working_directory()
        Dim ds = NewData()
        AddRow(ds, 2, 100, 0, "ZAN", 500D)
        Setup(ds)
        Dim workDir = Directory.CreateDirectory(Path.Combine(Folder, "work")).FullName
        ' The file is removed first so that one left by an earlier run cannot make the test pass.
        File.Delete(Path.Combine(workDir, "MT0806A.pdf"))
        Dim saved = Environment.CurrentDirectory
        Environment.CurrentDirectory = workDir
        ' Starting at 999 checks the wrap: one click must leave the SEQ at 1.
        gobjCommDB.mintPrintSEQ_999 = 999
        Try
            gFrmプリント範囲.Show()
            ' Only the items whose mintFlag is 1 are laid out.
            Assert.Contains(gFrmプリント範囲.Controls.OfType(Of Windows.Forms.Label)(), Function(l) l.Text = "*店舗")
            ' 部門 is item 6, which sub初期処理 leaves unset, so its box is never added and has no
            ' parent.
            Assert.Null(gFrmプリント範囲.txt部門From.Parent)
            gFrmプリント範囲.btn印刷.PerformClick()
        Finally
            gFrmプリント範囲.Close()
            Environment.CurrentDirectory = saved
        End Try

        Dim pdfPath = Path.Combine(workDir, "MT0806A.pdf")
        ' Only store 2 has data, so its outline comes first.
        Assert.Equal("(店舗：2)駅前店", PdfReader.Open(pdfPath, PdfDocumentOpenMode.Import).Outlines(0).Title)
        Dim text = PdfText(pdfPath)
        Assert.Contains("基準日付", text)
        Assert.Contains("2024/02/29", text)
        ' The print SEQ returns to 1 after 999.
        Assert.Equal(1, gobjCommDB.mintPrintSEQ_999)
    End Sub

End Class
