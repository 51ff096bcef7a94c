''' <summary>
''' 起動処理：設定（MT0806A.ini）・定義・帳票データを読み込み、プリント範囲指定画面を開く
''' </summary>
Public Module modMain

    ''' <summary>args(0)：帳票データファイル（MAIN と店舗マスタ TENPO をスキーマ付きで書いた DataSet）</summary>
    Public Sub Main(ByVal args() As String)
        ' args(0) must be given, or the indexing throws. The ini is looked up beside the
        ' executable, while the data path is taken as given.
        Call sub初期処理(Path.Combine(My.Application.Info.DirectoryPath, "MT0806A.ini"), args(0))
        ' sub初期処理 must finish first, because it creates gFrmプリント範囲 and fills the item table that
        ' the form's OnLoad reads.
        Application.Run(gFrmプリント範囲)
    End Sub

    Public Sub sub初期処理(ByVal strIniPath As String, ByVal strDataPath As String)

        ''//INI 読込（1 行に キー=値）
        For Each strLine In File.ReadAllLines(strIniPath)
            ' Each line is split at the first '=', so a value may itself contain '='. Lines
            ' without one are skipped, unknown keys are ignored, and a repeated key takes its last
            ' value.
            Dim intPos As Integer = strLine.IndexOf("="c)
            If intPos < 0 Then Continue For
            Dim strValue As String = strLine.Substring(intPos + 1).Trim()
            Select Case strLine.Substring(0, intPos).Trim()
                Case "処理店舗" : gintIni処理店舗 = CInt(strValue)
                Case "TotalPage" : gintIniTotalPage = CInt(strValue)
                Case "Print_Up" : gintPrint_Up = CInt(strValue)
                ' CBool accepts True/False or a number, so Item=1 gives True and 0 gives False.
                ' Text that is neither throws, as CInt does above.
                Case "Item" : gblnItem = CBool(strValue)
                Case "OrderByCD" : gblnOrderByCD = CBool(strValue)
                Case "ZanariOnly" : gblnZanariOnly = CBool(strValue)
            End Select
        Next

        ''//プログラム定義
        gstrPGMID = "MT0806A"
        gstrVER = "1.0.0"
        gHeaderTitle = "仕入先元帳"
        With gudt帳票ヘッダー項目Data(1)
            .mstrHeaderNm1 = "日付"
            .mstrHeaderNm2 = "伝票No"
            .mstrHeaderNm3 = "区分"
            .mstrHeaderNm4 = "区分名/JAN"
            .mstrHeaderNm5 = "商品名"
            .mstrHeaderNm6 = "仕入"
            .mstrHeaderNm7 = "返品"
            .mstrHeaderNm8 = "消費税"
            .mstrHeaderNm9 = "その他"
            .mstrHeaderNm10 = "支払"
            .mstrHeaderNm11 = "残高"
            .mstrHeaderNm12 = "摘要"
            .mstrHeaderNm13 = ""
            .mstrHeaderNm14 = ""
        End With
        gudtラジオボックス項目Data(1) = New ラジオボックス項目Data With {.mintFlag = 1, .mstrGbxNm = "出力順", .mstrchkNm1 = "コード順", .mstrchkNm2 = "名称順"}
        gudtラジオボックス項目Data(2) = New ラジオボックス項目Data With {.mintFlag = 1, .mstrGbxNm = "前残", .mstrchkNm1 = "前残有のみ", .mstrchkNm2 = "全て"}

        ''//帳票データ・店舗マスタ
        Dim ds As New DataSet
        ds.ReadXml(strDataPath)
        gdtbMain = ds.Tables("MAIN")
        gdtbTenpo = ds.Tables("TENPO")

        gobjCommDB = New CommDB
        gcntFP = New cntFP
        ' The form must exist before its item table is filled below; each call replaces all three
        ' objects.
        gFrmプリント範囲 = New Frmプリント範囲
        ''//検索範囲指定項目（5：締日 0＝日付範囲、99＝月末。年月と同じく印字行を持たない）
        With gFrmプリント範囲
            ' Items 6 to 15 stay unset and hidden. Item numbers pick text boxes by position, so 締日
            ' (item 5) is typed into txt分類From.
            .gudt項目Data(1) = New Frmプリント範囲.項目Data With {.mintFlag = 1, .mintToTxtFlag = 1, .mintIndex = 1, .mstrName = "*店舗"}
            .gudt項目Data(2) = New Frmプリント範囲.項目Data With {.mintFlag = 1, .mintToTxtFlag = 0, .mintIndex = 2, .mstrName = "年月"}
            .gudt項目Data(3) = New Frmプリント範囲.項目Data With {.mintFlag = 1, .mintToTxtFlag = 1, .mintIndex = 3, .mstrName = "仕入日付"}
            .gudt項目Data(4) = New Frmプリント範囲.項目Data With {.mintFlag = 1, .mintToTxtFlag = 1, .mintIndex = 5, .mstrName = "大分類"}
            .gudt項目Data(5) = New Frmプリント範囲.項目Data With {.mintFlag = 1, .mintToTxtFlag = 0, .mintIndex = 6, .mstrName = "締日"}
        End With

    End Sub

End Module
