' Test helpers: the data file, settings and print conditions that the program's own start reads,
' and the printed texts of a run.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Ledger

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "MT0806A.Tests")

    ''' <summary>An empty data set shaped like the data file; store master 1 本店, 2 駅前店.</summary>
    Public Function NewData() As DataSet
        Dim ds As New DataSet("MT0806A")
        Dim main = ds.Tables.Add("MAIN")
        For Each name In "TENPO SIIRECD SIIRENM TYPE ZAN JAN JANNM SIIRE HENPIN KOSU DKINN SDATE DENP KUBN KUBNNM TENPO_S TAX SONOTA HARAI MEMO".Split(" "c)
            If {"SIIRENM", "JANNM", "KUBNNM", "MEMO"}.Contains(name) Then
                main.Columns.Add(name, GetType(String)).DefaultValue = name
            Else
                main.Columns.Add(name, GetType(Decimal)).DefaultValue = 0D
            End If
        Next
        Dim tenpo = ds.Tables.Add("TENPO")
        tenpo.Columns.Add("TENPO_CD", GetType(Integer))
        tenpo.Columns.Add("TENPO_NM", GetType(String))
        tenpo.Rows.Add(1, "本店")
        tenpo.Rows.Add(2, "駅前店")
        Return ds
    End Function

    ''' <summary>Adds a MAIN row; values are pairs of column name and value.</summary>
    Public Sub AddRow(ByVal ds As DataSet, ByVal tenpo As Integer, ByVal siirecd As Integer, ByVal type As Integer, ByVal ParamArray values() As Object)
        Dim row = ds.Tables("MAIN").NewRow()
        row("TENPO") = tenpo
        row("SIIRECD") = siirecd
        row("SIIRENM") = "仕入先" & siirecd
        row("TYPE") = type
        For i = 0 To values.Length - 1 Step 2
            row(CStr(values(i))) = values(i + 1)
        Next
        ds.Tables("MAIN").Rows.Add(row)
    End Sub

    ''' <summary>
    ''' Writes the data file and MT0806A.ini (ini lines after the defaults win), runs the program's
    ''' setup and types the conditions: 店舗 1～99999, 年月 2024/02, 仕入日付 2024/02/01～2024/02/29,
    ''' 大分類 1～9, 締日 0.
    ''' </summary>
    Public Sub Setup(ByVal ds As DataSet, ByVal ParamArray iniLines() As String)
        Directory.CreateDirectory(Folder)
        Dim dataPath = Path.Combine(Folder, "data.xml")
        Dim iniPath = Path.Combine(Folder, "MT0806A.ini")
        ds.WriteXml(dataPath, XmlWriteMode.WriteSchema)
        File.WriteAllLines(iniPath, {"処理店舗=99999", "TotalPage=0", "Print_Up=0", "Item=1", "OrderByCD=1", "ZanariOnly=0"}.Concat(iniLines))
        sub初期処理(iniPath, dataPath)
        With gFrmプリント範囲
            .txt店舗From.Text = "1"
            .txt店舗To.Text = "99999"
            .txt年月From.Text = "2024/02"
            .txt日付From.Text = "2024/02/01"
            .txt日付To.Text = "2024/02/29"
            .txt大分類From.Text = "1"
            .txt大分類To.Text = "9"
            .txt分類From.Text = "0"
        End With
    End Sub

    Public Function RunReport() As Document
        Dim rpt As New RptMT0806A_Out
        rpt.Run()
        Return rpt.Document
    End Function

    ''' <summary>The printed text of every control of that name, page by page, in print order.</summary>
    Public Function Texts(ByVal doc As Document, ByVal name As String) As String()
        Return doc.Pages.SelectMany(Function(p) p.Sections).SelectMany(Function(s) s.Items).Where(Function(i) i.Name = name).Select(Function(i) i.Text).ToArray()
    End Function

    ''' <summary>The printed Detail sections.</summary>
    Public Function Rows(ByVal doc As Document) As PageSection()
        Return doc.Pages.SelectMany(Function(p) p.Sections).Where(Function(s) s.Name = "Detail").ToArray()
    End Function

    ''' <summary>The PDF's text as pdftotext reads it.</summary>
    Public Function PdfText(ByVal pdfPath As String) As String
        Using p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdfPath & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

    Public Function Text(ByVal section As PageSection, ByVal name As String) As String
        Dim item = section.Items.FirstOrDefault(Function(i) i.Name = name)
        Return If(item Is Nothing, Nothing, item.Text)
    End Function

End Module
