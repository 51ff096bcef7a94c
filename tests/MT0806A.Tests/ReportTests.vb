' The ledger report's rows, balance, subtotals, header, conditions, pages, shading and progress,
' each through the program's setup and a real RptMT0806A_Out.
Public Class ReportTests

    <Fact>
    Public Sub Rows_by_type_print_their_own_controls()
        ' Each AddRow takes store, supplier and row type (0 opening balance, 1 item, 2 slip
        ' total), then field name and value pairs.
        Dim ds = NewData()
        AddRow(ds, 1, 100, 0, "ZAN", 1234567D)
        AddRow(ds, 1, 100, 1, "JAN", 4901234567894D, "JANNM", "しょうゆ", "SIIRE", 3000D, "KOSU", 10D, "DKINN", 300D)
        ' SIIRE 0.4 rounds to 0, so this row should print only its HENPIN.
        AddRow(ds, 1, 100, 1, "JAN", 4901234567801D, "JANNM", "みりん", "SIIRE", 0.4D, "HENPIN", -500D)
        AddRow(ds, 1, 100, 2, "SDATE", 20240205D, "DENP", 1234D, "KUBN", 1D, "KUBNNM", "仕入", "SIIRE", 3000D, "MEMO", "定期便", "TENPO_S", 2D)
        Setup(ds)
        Dim r = Rows(RunReport())

        Assert.Equal("<<　前残　>>", Text(r(0), "txtKUBNNM"))
        Assert.Equal("1,234,567", Text(r(0), "txtZAN"))
        Assert.Null(Text(r(0), "txtSIIRE"))

        Assert.Equal("しょうゆ", Text(r(1), "txtJANNM"))
        Assert.Null(Text(r(1), "txtKUBNNM"))
        Assert.Equal("3,000", Text(r(1), "txtSIIRE"))
        Assert.Null(Text(r(1), "txtHENPIN"))
        ' Without Print_Up the quantity stays blank even though KOSU is 10.
        Assert.Null(Text(r(1), "txtKOSU"))
        ' A SIIRE that rounds to 0 goes to the return side.
        Assert.Equal("-500", Text(r(2), "txtHENPIN"))
        Assert.Null(Text(r(2), "txtSIIRE"))

        ' SDATE arrives as the number 20240205 and prints as a slash-separated date.
        Assert.Equal("2024/02/05", Text(r(3), "txtSDATE"))
        Assert.Equal("1234", Text(r(3), "txtDENP"))
        Assert.Equal("仕入", Text(r(3), "txtKUBNNM"))
        Assert.Equal("伝票計", Text(r(3), "txtJANNM"))
        Assert.Equal("定期便", Text(r(3), "txtMEMO"))
    End Sub

    <Fact>
    Public Sub Print_Up_shows_quantity_unit_price_and_the_slip_store()
        Dim ds = NewData()
        ' KOSU 1200 checks that the quantity gets a thousands separator, which only shows once
        ' Print_Up is on.
        AddRow(ds, 1, 100, 1, "JAN", 4901234567894D, "JANNM", "しょうゆ", "SIIRE", 3000D, "KOSU", 1200D, "DKINN", 300D)
        AddRow(ds, 1, 100, 2, "TENPO_S", 2D)
        Setup(ds, "Print_Up=1")
        Dim doc = RunReport()
        Dim r = Rows(doc)

        Assert.Null(Text(r(0), "txtJANNM"))
        Assert.Equal("しょうゆ", Text(r(0), "txtJANNM_S"))
        ' With Print_Up the JAN code moves into the txtKUBNNM_S column under the item name.
        Assert.Equal("4901234567894", Text(r(0), "txtKUBNNM_S"))
        Assert.Equal("1,200", Text(r(0), "txtKOSU"))
        Assert.Equal("300", Text(r(0), "txtDKINN"))
        ' TENPO_S 2 adds the slip's store name in brackets after 伝票計, which the first test's slip
        ' row does not get without Print_Up.
        Assert.Equal("伝票計 (駅前店)", Text(r(1), "txtJANNM"))
        Assert.Equal({"数量"}, Texts(doc, "lblH51"))
        Assert.Equal({"単価"}, Texts(doc, "lblH52"))
    End Sub

    <Fact>
    Public Sub Running_balance_restarts_at_each_opening_and_builds_on_each_slip()
        Dim ds = NewData()
        AddRow(ds, 1, 100, 0, "ZAN", 10000D)
        ' Balance trace: 10,000 + 5,000 SIIRE + 500 TAX - 1,000 HENPIN - 3,000 HARAI = 11,500, and
        ' SONOTA 999 leaves it unchanged.
        AddRow(ds, 1, 100, 2, "SIIRE", 5000D, "TAX", 500D, "HENPIN", -1000D, "HARAI", 3000D, "SONOTA", 999D)
        ' The item row's 7777 never reaches the balance, and no balance entry is expected for it.
        AddRow(ds, 1, 100, 1, "SIIRE", 7777D)
        AddRow(ds, 1, 100, 2, "HARAI", 2000D)
        ' Supplier 200 opens at -1,500 rather than carrying on from 9,500; its slip of 100 gives
        ' -1,400.
        AddRow(ds, 1, 200, 0, "ZAN", -1500D)
        AddRow(ds, 1, 200, 2, "SIIRE", 100D)
        Setup(ds)

        Assert.Equal({"10,000", "11,500", "9,500", "-1,500", "-1,400"}, Texts(RunReport(), "txtZAN"))
    End Sub

    <Fact>
    Public Sub Subtotal_footer_sums_the_slips_of_its_own_group()
        Dim ds = NewData()
        AddRow(ds, 1, 100, 0, "ZAN", 1D)
        ' The item row's 9999 is left out of the subtotal; only type 2 rows are summed.
        AddRow(ds, 1, 100, 1, "SIIRE", 9999D)
        AddRow(ds, 1, 100, 2, "SIIRE", 1000D, "HENPIN", -10D, "TAX", 80D, "SONOTA", 5D, "HARAI", 300D)
        AddRow(ds, 1, 100, 2, "SIIRE", 2500D, "HENPIN", -20D, "TAX", 200D, "SONOTA", 6D, "HARAI", 400D)
        AddRow(ds, 2, 100, 0, "ZAN", 1D)
        AddRow(ds, 2, 100, 2, "SIIRE", 7D)
        Setup(ds)
        Dim doc = RunReport()

        ' Group one sums its two slips: 1,000 + 2,500 = 3,500 and 80 + 200 = 280; group two has
        ' only SIIRE 7, so its other totals print 0.
        Assert.Equal({"3,500", "7"}, Texts(doc, "txtTS_SIIRE"))
        Assert.Equal({"-30", "0"}, Texts(doc, "txtTS_HENPIN"))
        Assert.Equal({"280", "0"}, Texts(doc, "txtTS_TAX"))
        Assert.Equal({"11", "0"}, Texts(doc, "txtTS_SONOTA"))
        Assert.Equal({"700", "0"}, Texts(doc, "txtTS_HARAI"))
    End Sub

    <Fact>
    Public Sub Group_header_names_store_and_supplier_of_each_group()
        Dim ds = NewData()
        AddRow(ds, 1, 2345, 0)
        AddRow(ds, 12, 345, 0)
        AddRow(ds, 99999, 345, 0)
        Setup(ds)
        ' The header caption is set after Setup, so it only shows when Print_Up turns the quantity
        ' caption on, as the second run checks.
        gudt帳票ヘッダー項目Data(1).mstrHeaderNm13 = "入数"
        Dim doc = RunReport()

        ' Store 1 with supplier 2345 and store 12 with supplier 345 are two groups.
        Assert.Equal({"1", "12", ""}, Texts(doc, "lblH_TENPO_CD"))
        ' Store 12 is not in the store master; 99999 is the store total.
        Assert.Equal({"本店", "", "店舗合計"}, Texts(doc, "lblH_TENPO_NM"))
        Assert.Equal({"2345", "345", "345"}, Texts(doc, "lblH_SIIRE_CD"))
        Assert.Equal("仕入先2345", Texts(doc, "lblH_SIIRE_NM")(0))
        Assert.Equal("仕入先元帳", Texts(doc, "txtHead")(0))
        Assert.Equal("MT0806A", Texts(doc, "txtPGMID")(0))
        Assert.Equal("1.0.0", Texts(doc, "txtVer")(0))
        ' txtSEQ prints 0 here.
        Assert.Equal("0", Texts(doc, "txtSEQ")(0))
        Assert.StartsWith("印字日時 : ", Texts(doc, "lblDATE")(0))
        Assert.Equal("日付", Texts(doc, "lblH1")(0))
        Assert.Equal("摘要", Texts(doc, "lblH12")(0))
        ' Print_Up 0 hides the quantity and unit price captions.
        Assert.Empty(Texts(doc, "lblH51"))

        Setup(ds, "Print_Up=1")
        gudt帳票ヘッダー項目Data(1).mstrHeaderNm13 = "入数"
        Assert.Equal("入数", Texts(RunReport(), "lblH51")(0))
    End Sub

    <Fact>
    Public Sub Print_conditions_follow_the_closing_day_and_the_processing_store()
        Dim ds = NewData()
        AddRow(ds, 1, 100, 0)
        Setup(ds)
        Dim doc = RunReport()
        ' The default Setup gives stores 1 to 99999, dates 2024/02/01 to 2024/02/29 and classes 1
        ' to 9.
        Assert.Equal({"店舗", "1", "～", "99999"}, {Texts(doc, "lbl1")(0), Texts(doc, "lbl1From")(0), Texts(doc, "lbl1Kara")(0), Texts(doc, "lbl1To")(0)})
        Assert.Equal({"基準日付", "2024/02/01", "2024/02/29"}, {Texts(doc, "lbl9")(0), Texts(doc, "lbl9From")(0), Texts(doc, "lbl9To")(0)})
        Assert.Equal({"大分類", "1", "9"}, {Texts(doc, "lbl2")(0), Texts(doc, "lbl2From")(0), Texts(doc, "lbl2To")(0)})
        Assert.Equal("出力順  コード順", Texts(doc, "lbl11")(0))
        Assert.Equal("前残  全て", Texts(doc, "lbl12")(0))

        ' 99 is the month end; To and ～ are dropped. Other settings pick the other radio names.
        Setup(ds, "OrderByCD=0", "ZanariOnly=1")
        ' 99 in the closing-day box turns the date line into 締日 with the month's last day.
        gFrmプリント範囲.txt分類From.Text = "99"
        doc = RunReport()
        Assert.Equal({"締日", "2024/02/29"}, {Texts(doc, "lbl9")(0), Texts(doc, "lbl9From")(0)})
        Assert.Empty(Texts(doc, "lbl9To"))
        Assert.Empty(Texts(doc, "lbl9Kara"))
        Assert.Equal("出力順  名称順", Texts(doc, "lbl11")(0))
        Assert.Equal("前残  前残有のみ", Texts(doc, "lbl12")(0))

        ' Any other closing day is the day itself; a single store drops the store's To.
        Setup(ds, "処理店舗=1")
        ' Closing day 20 in February gives 2024/02/20.
        gFrmプリント範囲.txt分類From.Text = "20"
        doc = RunReport()
        Assert.Equal("2024/02/20", Texts(doc, "lbl9From")(0))
        ' 処理店舗=1 limits the run to one store, so only lbl1From prints.
        Assert.Empty(Texts(doc, "lbl1To"))
        Assert.Equal("1", Texts(doc, "lbl1From")(0))
    End Sub

    <Fact>
    Public Sub Pages_are_numbered_within_each_group_or_over_the_report()
        Dim ds = NewData()
        AddRow(ds, 1, 100, 0)
        ' Forty item rows plus the opening row overflow one page for store 1; store 2's single row
        ' takes a third page.
        For n = 1 To 40
            AddRow(ds, 1, 100, 1, "SIIRE", CDec(n))
        Next
        AddRow(ds, 2, 100, 0)
        Setup(ds)
        Dim doc = RunReport()
        Assert.Equal(3, doc.Pages.Count)
        ' txtPage restarts at 1 in each group, and txtTotalPage holds that group's page count, 2
        ' for store 1 and 1 for store 2.
        Assert.Equal({"1", "2", "1"}, Texts(doc, "txtPage"))
        Assert.Equal({"2", "2", "1"}, Texts(doc, "txtTotalPage"))
        ' The store and supplier print again at the top of the group's second page.
        Assert.Equal({"1", "1", "2"}, Texts(doc, "lblH_TENPO_CD"))

        ' TotalPage=1 numbers the pages 1 to 3 across the whole report in txtTotalPage, and hides
        ' txtPage and Label5.
        Setup(ds, "TotalPage=1")
        doc = RunReport()
        Assert.Equal({"1", "2", "3"}, Texts(doc, "txtTotalPage"))
        Assert.Empty(Texts(doc, "txtPage"))
        Assert.Empty(Texts(doc, "Label5"))
    End Sub

    <Fact>
    Public Sub Rows_are_shaded_by_type_with_Item_on_and_off()
        Dim ds = NewData()
        AddRow(ds, 1, 100, 0)
        AddRow(ds, 1, 100, 1)
        AddRow(ds, 1, 100, 1)
        AddRow(ds, 1, 100, 1)
        AddRow(ds, 1, 100, 2)
        AddRow(ds, 1, 100, 1)
        AddRow(ds, 1, 100, 2)
        AddRow(ds, 1, 100, 2)
        Setup(ds)
        ' Trace: the opening row is WhiteSmoke, items alternate from White, slips are Gainsboro,
        ' and the item after a slip starts again at White.
        Assert.Equal({Color.WhiteSmoke, Color.White, Color.WhiteSmoke, Color.White, Color.Gainsboro, Color.White, Color.Gainsboro, Color.Gainsboro},
                     Rows(RunReport()).Select(Function(r) r.BackColor))

        ' Without items, slip totals alternate from white after the opening row; item rows keep the colour before them.
        Setup(ds, "Item=0")
        ' Trace: the opening row and the three items stay WhiteSmoke, the slips go White then
        ' WhiteSmoke then White, and the item between them keeps White.
        Assert.Equal({Color.WhiteSmoke, Color.WhiteSmoke, Color.WhiteSmoke, Color.WhiteSmoke, Color.White, Color.White, Color.WhiteSmoke, Color.White},
                     Rows(RunReport()).Select(Function(r) r.BackColor))
    End Sub

    <Fact>
    Public Sub Progress_shows_the_row_count_and_the_rows_fetched()
        Dim ds = NewData()
        For n = 1 To 7
            AddRow(ds, 1, 100, 1)
        Next
        Setup(ds)
        RunReport()
        ' Maximum is the row count and Value the rows fetched, so seven rows fill the bar, and the
        ' form is still visible after the run.
        Assert.Equal(7, gcntFP.pbar.Maximum)
        Assert.Equal(7, gcntFP.pbar.Value)
        Assert.True(gcntFP.Visible)
    End Sub

End Class
