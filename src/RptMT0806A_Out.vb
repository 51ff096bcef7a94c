' An ActiveReports report that prints the rows of the shared table gdtbMain with no bound data
' source. DataInitialize registers the field names, fills the search-condition labels and column
' headings from shared form data, and sets the header fields that stay the same on every row.
' FetchData then hands over one row per call until mintI reaches the row count captured when the
' object was built. Each row's TYPE value picks which detail text boxes are visible: 0 starts a
' running balance, 1 prints one amount, and 2 prints every amount column, adds them to group sums
' and moves the balance. Detail_Format and GrpFTS_Format read the counters and totals that
' FetchData leaves in the module fields, so the report depends on the engine fetching a row before
' formatting it.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Public Class RptMT0806A_Out

    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Position of the next gdtbMain row to fetch. FetchData compares it with mintDitailMax to
    ''' decide end of data and adds one after each row it supplies.
    ''' </summary>
    Private mintI As Integer = 0 ''// データカウンタ
    ''' <summary>
    ''' Parity of this count picks White or WhiteSmoke for alternately shaded rows in
    ''' subChabgeColor. Some row types set it back to 0, and so does each group footer, so shading
    ''' restarts at White.
    ''' </summary>
    Private mintColorCount As Integer = 1

    Private mintGyo As Integer ''// 行数セット用
    Private mintDataMax As Integer  ''// データ件数格納
    ''' <summary>
    ''' Evaluated when the report object is constructed, so gdtbMain must already hold its rows
    ''' before New runs. Rows added afterwards are not fetched, and an empty table gives 0, which
    ''' makes the first FetchData call report end of data.
    ''' </summary>
    Private mintDitailMax As Integer = gdtbMain.Rows.Count ''// 帳票の明細行スペース
    Private mintMaxPage As Integer  ''// プレビュー用最大ページ数
    Private mintPage As Integer ''// 印字ページ数

    Private mbln1LinePrint As Boolean

    ''' <summary>
    ''' Running balance. A type 0 row sets it to that row's ZAN. Each later type 2 row moves it by
    ''' SIIRE + TAX + HENPIN - HARAI and prints the result in the ZAN field.
    ''' </summary>
    Private mdecMae_Zan As Decimal = 0
    ''' <summary>
    ''' Only type 2 rows add to the five mdecSum_ totals. GrpFTS_Format prints them and sets them
    ''' back to 0, so each footer shows the amounts since the previous footer.
    ''' </summary>
    Private mdecSum_Siire As Decimal = 0
    Private mdecSum_Henpin As Decimal = 0
    Private mdecSum_Tax As Decimal = 0
    Private mdecSum_Sonota As Decimal = 0
    Private mdecSum_Harai As Decimal = 0

    ''' <summary>
    ''' TYPE of the row fetched most recently. FetchData sets it, and subChabgeColor reads it when
    ''' the detail band formats, to pick a shade.
    ''' </summary>
    Private intTYPE As Integer

    ''' <summary>
    ''' Current gdtbMain row, which FetchData reads column by column.
    ''' </summary>
    Private mRow_Main As DataRow

#Region " Active Reports デザイナで生成されたコード "

    ''' <summary>
    ''' Field initializers such as mintDitailMax run before this body. InitializeReport then loads
    ''' the layout and binds the control fields.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    ''' <summary>
    ''' Sections are declared WithEvents so that the Handles clauses on Detail_Format and
    ''' GrpFTS_Format take effect once InitializeReport assigns these fields.
    ''' </summary>
    Private WithEvents GrpHead As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GrpHTS As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GrpFTS As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private lblH_SIIRE_NM As DataDynamics.ActiveReports.Label
    Private lblH_SIIRE_CD As DataDynamics.ActiveReports.Label
    Private Label As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private lblH20 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private lblH5 As DataDynamics.ActiveReports.Label
    Private lblH6 As DataDynamics.ActiveReports.Label
    Private lblH7 As DataDynamics.ActiveReports.Label
    Private lblH8 As DataDynamics.ActiveReports.Label
    Private lblH9 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH3 As DataDynamics.ActiveReports.Label
    Private lblH2 As DataDynamics.ActiveReports.Label
    Private lblH1 As DataDynamics.ActiveReports.Label
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Label19 As DataDynamics.ActiveReports.Label
    Private lblH_TENPO_CD As DataDynamics.ActiveReports.Label
    Private lblH_TENPO_NM As DataDynamics.ActiveReports.Label
    Private lblH21 As DataDynamics.ActiveReports.Label
    Private lblH22 As DataDynamics.ActiveReports.Label
    Private lblH23 As DataDynamics.ActiveReports.Label
    Private lblH24 As DataDynamics.ActiveReports.Label
    Private lblH25 As DataDynamics.ActiveReports.Label
    Private lblH26 As DataDynamics.ActiveReports.Label
    Private lblH27 As DataDynamics.ActiveReports.Label
    Private lblH28 As DataDynamics.ActiveReports.Label
    Private lblH29 As DataDynamics.ActiveReports.Label
    Private lblH30 As DataDynamics.ActiveReports.Label
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private lblH51 As DataDynamics.ActiveReports.Label
    Private Label2 As DataDynamics.ActiveReports.Label
    Private lblH52 As DataDynamics.ActiveReports.Label
    Private txtJANNM As DataDynamics.ActiveReports.TextBox
    Private txtTS_KEY As DataDynamics.ActiveReports.TextBox
    Private txtKUBNNM As DataDynamics.ActiveReports.TextBox
    Private txtKUBN As DataDynamics.ActiveReports.TextBox
    Private txtSDATE As DataDynamics.ActiveReports.TextBox
    Private txtDENP As DataDynamics.ActiveReports.TextBox
    Private txtMEMO As DataDynamics.ActiveReports.TextBox
    Private txtTAX As DataDynamics.ActiveReports.TextBox
    Private txtHENPIN As DataDynamics.ActiveReports.TextBox
    Private txtSIIRE As DataDynamics.ActiveReports.TextBox
    Private txtSONOTA As DataDynamics.ActiveReports.TextBox
    Private txtZAN As DataDynamics.ActiveReports.TextBox
    Private txtHARAI As DataDynamics.ActiveReports.TextBox
    Private txtKUBNNM_S As DataDynamics.ActiveReports.TextBox
    Private txtJANNM_S As DataDynamics.ActiveReports.TextBox
    Private txtDKINN As DataDynamics.ActiveReports.TextBox
    Private txtKOSU As DataDynamics.ActiveReports.TextBox
    Private txtTS_TAX As DataDynamics.ActiveReports.TextBox
    Private txtTS_HENPIN As DataDynamics.ActiveReports.TextBox
    Private txtTS_SIIRE As DataDynamics.ActiveReports.TextBox
    Private txtTS_SONOTA As DataDynamics.ActiveReports.TextBox
    Private txtTS_HARAI As DataDynamics.ActiveReports.TextBox
    Private TextBox1 As DataDynamics.ActiveReports.TextBox
    Private Line2 As DataDynamics.ActiveReports.Line


    ''' <summary>
    ''' Loads the layout from the embedded resource named in the call, then binds each field to a
    ''' section control by its position in that section's Controls collection. The indices must
    ''' follow the control order saved in the layout. Adding, removing or reordering a control there
    ''' shifts every later index, and a CType to the wrong control type throws InvalidCastException.
    ''' </summary>
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType, "MT0806A.RptMT0806A_Out.rpx")
        ' Sections are looked up by name, so these strings must match the section names in the
        ' layout.
        Me.GrpHead = Me.Sections("GrpHead")
        Me.GrpHTS = Me.Sections("GrpHTS")
        Me.Detail = Me.Sections("Detail")
        Me.GrpFTS = Me.Sections("GrpFTS")
        Me.GroupFooter1 = Me.Sections("GroupFooter1")
        Me.lblH_SIIRE_NM = CType(Me.GrpHead.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblH_SIIRE_CD = CType(Me.GrpHead.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label = CType(Me.GrpHead.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblH19 = CType(Me.GrpHead.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblH20 = CType(Me.GrpHead.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblH18 = CType(Me.GrpHead.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(Me.GrpHead.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblH16 = CType(Me.GrpHead.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblH15 = CType(Me.GrpHead.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblH4 = CType(Me.GrpHead.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblH5 = CType(Me.GrpHead.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblH6 = CType(Me.GrpHead.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblH7 = CType(Me.GrpHead.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblH8 = CType(Me.GrpHead.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblH9 = CType(Me.GrpHead.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.GrpHead.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(Me.GrpHead.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.GrpHead.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(Me.GrpHead.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblH14 = CType(Me.GrpHead.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblH3 = CType(Me.GrpHead.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lblH2 = CType(Me.GrpHead.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lblH1 = CType(Me.GrpHead.Controls(22), DataDynamics.ActiveReports.Label)
        Me.txtHead = CType(Me.GrpHead.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.GrpHead.Controls(24), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.GrpHead.Controls(25), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.GrpHead.Controls(26), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.GrpHead.Controls(27), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(Me.GrpHead.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.GrpHead.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.GrpHead.Controls(30), DataDynamics.ActiveReports.TextBox)
        Me.txtPage = CType(Me.GrpHead.Controls(31), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.GrpHead.Controls(32), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.GrpHead.Controls(33), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.GrpHead.Controls(34), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(Me.GrpHead.Controls(35), DataDynamics.ActiveReports.Line)
        Me.Label19 = CType(Me.GrpHead.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lblH_TENPO_CD = CType(Me.GrpHead.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lblH_TENPO_NM = CType(Me.GrpHead.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lblH21 = CType(Me.GrpHead.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lblH22 = CType(Me.GrpHead.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lblH23 = CType(Me.GrpHead.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lblH24 = CType(Me.GrpHead.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lblH25 = CType(Me.GrpHead.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lblH26 = CType(Me.GrpHead.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lblH27 = CType(Me.GrpHead.Controls(45), DataDynamics.ActiveReports.Label)
        Me.lblH28 = CType(Me.GrpHead.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lblH29 = CType(Me.GrpHead.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lblH30 = CType(Me.GrpHead.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lbl1 = CType(Me.GrpHead.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.GrpHead.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.GrpHead.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.GrpHead.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.GrpHead.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.GrpHead.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(Me.GrpHead.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.GrpHead.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.GrpHead.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.GrpHead.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.GrpHead.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.GrpHead.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.GrpHead.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.GrpHead.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.GrpHead.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.GrpHead.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.GrpHead.Controls(65), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.GrpHead.Controls(66), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.GrpHead.Controls(67), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.GrpHead.Controls(68), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.GrpHead.Controls(69), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.GrpHead.Controls(70), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.GrpHead.Controls(71), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.GrpHead.Controls(72), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.GrpHead.Controls(73), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.GrpHead.Controls(74), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.GrpHead.Controls(75), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.GrpHead.Controls(76), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.GrpHead.Controls(77), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.GrpHead.Controls(78), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.GrpHead.Controls(79), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.GrpHead.Controls(80), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.GrpHead.Controls(81), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.GrpHead.Controls(82), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.GrpHead.Controls(83), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.GrpHead.Controls(84), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.GrpHead.Controls(85), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.GrpHead.Controls(86), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.GrpHead.Controls(87), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.GrpHead.Controls(88), DataDynamics.ActiveReports.Label)
        Me.LineHead = CType(Me.GrpHead.Controls(89), DataDynamics.ActiveReports.Line)
        Me.lbl12 = CType(Me.GrpHead.Controls(90), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(Me.GrpHead.Controls(91), DataDynamics.ActiveReports.Label)
        Me.lblH51 = CType(Me.GrpHead.Controls(92), DataDynamics.ActiveReports.Label)
        Me.Label2 = CType(Me.GrpHead.Controls(93), DataDynamics.ActiveReports.Label)
        Me.lblH52 = CType(Me.GrpHead.Controls(94), DataDynamics.ActiveReports.Label)
        ' Indices restart at 0 for each section. These seventeen Detail boxes are the ones
        ' FetchData shows or hides per row type.
        Me.txtJANNM = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtTS_KEY = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtKUBNNM = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtKUBN = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtSDATE = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtDENP = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtMEMO = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtTAX = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtHENPIN = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtSIIRE = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtSONOTA = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtZAN = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtHARAI = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtKUBNNM_S = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtJANNM_S = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtDKINN = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.TextBox)
        ' The five txtTS_ boxes in the group footer receive the formatted mdecSum_ totals in
        ' GrpFTS_Format.
        Me.txtTS_TAX = CType(Me.GrpFTS.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtTS_HENPIN = CType(Me.GrpFTS.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtTS_SIIRE = CType(Me.GrpFTS.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtTS_SONOTA = CType(Me.GrpFTS.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtTS_HARAI = CType(Me.GrpFTS.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.TextBox1 = CType(Me.GrpFTS.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.Line2 = CType(Me.GrpFTS.Controls(6), DataDynamics.ActiveReports.Line)
    End Sub

#End Region

    ''' <summary>
    ''' 帳票データイニシャライズ発生時（初期処理）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RptMT0806A_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize

        ''最終ページ演算用（総ページ数）
        If (gintIniTotalPage = 1) Then
            ''--------------------------------------------------
            '' 総ページ数を印字しない
            ''--------------------------------------------------
            Me.Label6.Left = 9.66
            ''--------------------------------------------------
            '' 総ページ数セット
            ''--------------------------------------------------
            txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            ''--------------------------------------------------
            '' ページ数を印字しない
            ''--------------------------------------------------
            txtPage.Visible = False
            ' With total pages on, the page number label is hidden together with txtPage.
            Label5.Visible = False

        End If

        ' Clearing mintToTxtFlag on item 1 must happen before the call to sub検索条件設定処理. That
        ' routine reads the flag to decide whether lbl1Kara and lbl1To are shown, so once the flag
        ' is cleared only the From value prints for that item.
        If (gintIni処理店舗 <> 99999) Then
            '店舗指定で出力されている場合、帳票出力条件（店舗）を印字しない
            gFrmプリント範囲.gudt項目Data(1).mintToTxtFlag = 0
        End If

        ''//帳票検索条件設定
        Call sub検索条件設定処理()

        ''//帳票ヘッダー項目設定
        Call subヘッダー項目設定処理()

        ' GrpFTS shows the per-group totals that FetchData accumulates, and it is made visible
        ' here regardless of its layout setting.
        GrpFTS.Visible = True

        ' Registers the unbound field names that the lines below and FetchData assign. Each name
        ' must be added before its first Fields(...).Value assignment, and a name missing here
        ' cannot be looked up later.
        Fields.Add("PGMID")
        Fields.Add("VER")
        Fields.Add("SEQ")
        Fields.Add("DATE")
        Fields.Add("TITLE")
        Fields.Add("H_TENPO_CD")
        Fields.Add("H_TENPO_NM")
        Fields.Add("H_SIIRE_CD")
        Fields.Add("H_SIIRE_NM")
        Fields.Add("TS_KEY")
        Fields.Add("SDATE")
        Fields.Add("DENP")
        Fields.Add("KUBN")
        Fields.Add("KUBNNM")
        Fields.Add("JANNM")
        Fields.Add("SIIRE")
        Fields.Add("HENPIN")
        Fields.Add("TAX")
        Fields.Add("SONOTA")
        Fields.Add("HARAI")
        Fields.Add("ZAN")
        Fields.Add("MEMO")
        Fields.Add("KOSU")
        Fields.Add("DKINN")

        ' The lblH51 and lblH52 headings, already given their text by subヘッダー項目設定処理, appear only
        ' when gintPrint_Up is nonzero. This matches the KOSU and DKINN boxes that FetchData shows
        ' for type 1 rows under the same test.
        If gintPrint_Up = 0 Then
            Me.lblH51.Visible = False
            Me.lblH52.Visible = False
        Else
            Me.lblH51.Visible = True
            Me.lblH52.Visible = True
        End If

        '// 変数を初期化
        mintColorCount = 0
        ' Counters reset for the run. With mintColorCount at 0, the first alternately shaded row
        ' is White.
        mintPage = 0
        mintGyo = 0
        mbln1LinePrint = True

        ' FetchData never assigns these header values again, so every fetched row carries the
        ' PGMID, VER, SEQ and DATE values set here.
        Fields("PGMID").Value = gstrPGMID
        Fields("VER").Value = gstrVER
        ' The pattern "#######0" prints the number with no separators and no leading zeros. For
        ' example, 42 gives "42" and 0 gives "0".
        Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' Pattern letters are replaced by parts of the current time, and the other characters
        ' print as written.
        Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")

        ' Index 0 receives the total row count. FetchData later writes the number of rows fetched
        ' into index 1 and calls cntsubFP_Disp(6) after each row.
        gcntFP.mcntFPintPbar(0) = mintDitailMax

        Exit Sub

    End Sub

    ''' <summary>
    '''   帳票データフェッチ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="eArgs"></param>
    ''' <remarks></remarks>
    Private Sub RptMT0806A_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData

        ''//種類チェック
        Select Case True
            ' Select Case True runs the first Case whose expression is True. This empty Case lets
            ' control fall past the block while rows remain. With 3 rows, mintI values 0, 1 and 2
            ' pass, and 3 reaches Case Else.
            Case mintI <= mintDitailMax - 1  ''//データまだ残ってる
            Case Else                       ''//データ全部印字済み
                ' Setting EOF and leaving ends the data stream without reading a row. With an
                ' empty table the report therefore gets no detail rows.
                eArgs.EOF = True
                Exit Sub
        End Select

        ' Rows are taken in table order, so any sorting or grouping order has to be in gdtbMain
        ' already.
        mRow_Main = gdtbMain.Rows(mintI)

        ''//Key項目設定（データ絞込時に使用）
        Fields("TITLE").Value = gHeaderTitle
        ' TS_KEY joins TENPO padded to 5 digits and SIIRECD padded to 6. For example, TENPO 12 and
        ' SIIRECD 345 give "00012000345", and rows with the same pair share one key. Wider values
        ' are not cut, so a 6-digit TENPO makes a 12-character key.
        Fields("TS_KEY").Value = Format(mRow_Main.Item("TENPO"), "00000") & Format(mRow_Main.Item("SIIRECD"), "000000")

        ' CInt needs TENPO to be numeric. A row with 99999 gets an empty code and a fixed name
        ' instead of a lookup through gFnc店舗名称取得.
        If CInt(mRow_Main.Item("TENPO")) = 99999 Then
            Fields("H_TENPO_CD").Value = ""
            Fields("H_TENPO_NM").Value = "店舗合計"
        Else
            ' The pattern "####0" drops leading zeros, so 12 prints as "12" and 0 as "0".
            Fields("H_TENPO_CD").Value = Format(mRow_Main.Item("TENPO"), "####0")
            Fields("H_TENPO_NM").Value = gFnc店舗名称取得(CInt(mRow_Main.Item("TENPO")))
        End If

        ' SIIRECD prints without padding here, while TS_KEY above uses the zero-padded form.
        Fields("H_SIIRE_CD").Value = Format(mRow_Main.Item("SIIRECD"), "#####0")
        Fields("H_SIIRE_NM").Value = mRow_Main.Item("SIIRENM")

        ' intTYPE picks one of three layouts below. Any other value assigns no visibility and no
        ' fields, so the detail controls stay as the previous row left them.
        intTYPE = CInt(mRow_Main.Item("TYPE"))
        Select Case intTYPE
            Case 0    'フォーマットTYPE？
                ' A type 0 row shows only txtKUBNNM, with a fixed caption, and txtZAN. It opens a
                ' new balance run that the type 2 rows after it extend.
                txtSDATE.Visible = False
                txtDENP.Visible = False
                txtKUBN.Visible = False
                txtKUBNNM.Visible = True
                txtJANNM.Visible = False
                txtSIIRE.Visible = False
                txtHENPIN.Visible = False
                txtTAX.Visible = False
                txtSONOTA.Visible = False
                txtHARAI.Visible = False
                txtZAN.Visible = True
                txtMEMO.Visible = False

                txtKUBNNM_S.Visible = False
                txtJANNM_S.Visible = False
                txtKOSU.Visible = False
                txtDKINN.Visible = False

                ' The balance is replaced, not added to, so a type 0 row discards whatever the
                ' previous rows accumulated.
                mdecMae_Zan = 0
                Fields("KUBNNM").Value = "<<　前残　>>"
                ' The pattern "###,###,##0" groups thousands and keeps at least one digit. For
                ' example, 1234567 gives "1,234,567" and 0 gives "0".
                Fields("ZAN").Value = Format(mRow_Main.Item("ZAN"), "###,###,##0")
                ' This sets the base for the following type 2 rows. For example, ZAN 1000 here
                ' starts their balance at 1000.
                mdecMae_Zan = CDec(mRow_Main.Item("ZAN"))

            Case 1    ' ''//フォーマットTYPE2(日商,納品)
                ' A type 1 row shows a single amount box. The sign test further down picks whether
                ' that box is SIIRE or HENPIN.
                txtSDATE.Visible = False
                txtDENP.Visible = False
                txtKUBN.Visible = False
                txtKUBNNM.Visible = False
                txtJANNM.Visible = True
                txtSIIRE.Visible = True
                txtHENPIN.Visible = True
                txtTAX.Visible = False
                txtSONOTA.Visible = False
                txtHARAI.Visible = False
                txtZAN.Visible = False
                txtMEMO.Visible = False

                ' gintPrint_Up chooses between txtJANNM alone and the _S boxes with KOSU and
                ' DKINN. Types 0 and 2 hide the _S boxes again, so they do not carry over into
                ' other rows.
                If gintPrint_Up = 0 Then
                    txtKUBNNM.Visible = False
                    txtJANNM.Visible = True
                    txtKUBNNM_S.Visible = False
                    txtJANNM_S.Visible = False
                    txtKOSU.Visible = False
                    txtDKINN.Visible = False
                Else
                    txtKUBNNM.Visible = False
                    txtJANNM.Visible = False
                    txtKUBNNM_S.Visible = True
                    txtJANNM_S.Visible = True
                    txtKOSU.Visible = True
                    txtDKINN.Visible = True
                End If
                Fields("JANNM").Value = mRow_Main.Item("JANNM")
                ' CInt rounds SIIRE before the test, so a value of 0.4 counts as not above 0 and
                ' the row shows HENPIN. Only the visible box gets a new field value. Type 1
                ' amounts are added to neither the mdecSum_ totals nor mdecMae_Zan.
                If CInt(mRow_Main.Item("SIIRE")) > 0 Then
                    txtHENPIN.Visible = False
                    Fields("SIIRE").Value = Format(mRow_Main.Item("SIIRE"), "###,###,##0")
                Else
                    txtSIIRE.Visible = False
                    Fields("HENPIN").Value = Format(mRow_Main.Item("HENPIN"), "###,###,##0")
                End If
                ' For type 1 rows the KUBNNM field carries the JAN column, formatted with "#0" as
                ' plain digits, for example 4901234 as "4901234".
                Fields("KUBNNM").Value = Format(mRow_Main.Item("JAN"), "#0")
                Fields("KOSU").Value = Format(mRow_Main.Item("KOSU"), "#,##0")
                Fields("DKINN").Value = Format(mRow_Main.Item("DKINN"), "#,##0")

            Case 2    ' ''//フォーマットTYPE3（仕入先計）
                ' A type 2 row shows all twelve boxes listed here and hides the four _S, KOSU and
                ' DKINN boxes below.
                txtSDATE.Visible = True
                txtDENP.Visible = True
                txtKUBN.Visible = True
                txtKUBNNM.Visible = True
                txtJANNM.Visible = True
                txtSIIRE.Visible = True
                txtHENPIN.Visible = True
                txtTAX.Visible = True
                txtSONOTA.Visible = True
                txtHARAI.Visible = True
                txtZAN.Visible = True
                txtMEMO.Visible = True

                ' The pattern "0000/00/00" zero-pads to eight digits and inserts slashes. For
                ' example, 12345678 gives "1234/56/78" and 345678 gives "0034/56/78".
                Fields("SDATE").Value = Format(mRow_Main.Item("SDATE"), "0000/00/00")
                Fields("DENP").Value = Format(mRow_Main.Item("DENP"), "#######0")
                Fields("KUBN").Value = Format(mRow_Main.Item("KUBN"), "#0")
                Fields("KUBNNM").Value = mRow_Main.Item("KUBNNM")

                txtKUBNNM_S.Visible = False
                txtJANNM_S.Visible = False
                txtKOSU.Visible = False
                txtDKINN.Visible = False

                ' When gintPrint_Up is nonzero, the name looked up from TENPO_S is appended in
                ' parentheses. That column must then be present and numeric in the row.
                If gintPrint_Up = 0 Then
                    Fields("JANNM").Value = "伝票計"

                Else
                    Fields("JANNM").Value = "伝票計" & " (" & gFnc店舗名称取得(CInt(mRow_Main.Item("TENPO_S"))) & ")"
                End If

                ' Each amount below is shown in its field and added to the matching mdecSum_ total
                ' that the next group footer prints.
                Fields("SIIRE").Value = Format(mRow_Main.Item("SIIRE"), "###,###,##0")
                mdecSum_Siire = mdecSum_Siire + CDec(mRow_Main.Item("SIIRE"))

                Fields("HENPIN").Value = Format(mRow_Main.Item("HENPIN"), "###,###,##0")
                mdecSum_Henpin = mdecSum_Henpin + CDec(mRow_Main.Item("HENPIN"))

                Fields("TAX").Value = Format(mRow_Main.Item("TAX"), "###,###,##0")
                mdecSum_Tax = mdecSum_Tax + CDec(mRow_Main.Item("TAX"))

                Fields("SONOTA").Value = Format(mRow_Main.Item("SONOTA"), "###,###,##0")
                mdecSum_Sonota = mdecSum_Sonota + CDec(mRow_Main.Item("SONOTA"))

                Fields("HARAI").Value = Format(mRow_Main.Item("HARAI"), "###,###,##0")
                mdecSum_Harai = mdecSum_Harai + CDec(mRow_Main.Item("HARAI"))


                ' Worked example: a balance of 1000 with SIIRE 500, TAX 50, HENPIN -30 and HARAI
                ' 200 gives 1000 + 500 + 50 - 30 - 200 = 1320. HENPIN is added as stored, and
                ' SONOTA is summed for the footer but does not change the balance.
                mdecMae_Zan = mdecMae_Zan + CDec(mRow_Main.Item("SIIRE")) + CDec(mRow_Main.Item("TAX")) + CDec(mRow_Main.Item("HENPIN")) - CDec(mRow_Main.Item("HARAI"))
                Fields("ZAN").Value = Format(mdecMae_Zan, "###,###,##0")

                Fields("MEMO").Value = mRow_Main.Item("MEMO")

        End Select

        ' mintI advances only after the row's fields are filled, so the next call reads the
        ' following row. The progress value in index 1 is the count of rows handed over so far.
        mintI = mintI + 1
        gcntFP.mcntFPintPbar(1) = mintI
        gcntFP.cntsubFP_Disp(6)

        ' EOF False tells the engine that a row was supplied and that it should call FetchData
        ' again.
        eArgs.EOF = False
    End Sub

    ''' <summary>
    ''' 帳票の明細セクション印刷時発生時（仕入先情報の增）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ''----------------------------------------------
        ''PDFエクスポート時にしおり表示させる設定
        Detail.AddBookmark("(店舗：" & Me.lblH_TENPO_CD.Text & ")" & Me.lblH_TENPO_NM.Text & "\" & "(仕入先：" & Me.lblH_SIIRE_CD.Text & ")" & Me.lblH_SIIRE_NM.Text)
        '--------------------------------------------------

        Call subChabgeColor()

    End Sub
    ''' <summary>
    ''' 明細部色設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subChabgeColor()

        ' gblnItem picks the shading scheme, and type 0 rows are WhiteSmoke under both. When it is
        ' set, type 1 rows alternate and type 2 rows are Gainsboro. When it is clear, type 2 rows
        ' alternate and type 1 rows get no assignment, so they keep the band color last set.
        If gblnItem Then
            Select Case intTYPE
                Case 0
                    Detail.BackColor = Color.WhiteSmoke
                    mintColorCount = 0
                Case 1
                    ' For example, after a type 0 row resets the count, the next three type 1 rows
                    ' go White, WhiteSmoke, White for counts 0, 1 and 2.
                    If mintColorCount Mod 2 = 0 Then
                        Detail.BackColor = Color.White
                    Else
                        Detail.BackColor = Color.WhiteSmoke
                    End If
                    mintColorCount = mintColorCount + 1
                Case 2
                    Detail.BackColor = Color.Gainsboro
                    ' Resetting at each type 2 row makes the next run of type 1 rows start at
                    ' White again.
                    mintColorCount = 0
            End Select
        Else
            Select Case intTYPE
                Case 0
                    Detail.BackColor = Color.WhiteSmoke
                    mintColorCount = 0
                Case 1
                ' No color is assigned here and the count is left as it is.
                Case 2
                    ' Under this scheme the count restarts only at type 0 rows and in the group
                    ' footer, so consecutive type 2 rows alternate across the whole run.
                    If mintColorCount Mod 2 = 0 Then
                        Detail.BackColor = Color.White
                    Else
                        Detail.BackColor = Color.WhiteSmoke
                    End If
                    mintColorCount = mintColorCount + 1
            End Select
        End If

    End Sub


    ''' <summary>
    ''' ヘッダー項目(明細部列項目)を設定する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subヘッダー項目設定処理()

        ''-----------------------------------
        Dim Index As Integer = 1

        ''項目発注数の見出し設定
        lblH1.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm1
        ' Every heading comes from element 1 of gudt帳票ヘッダー項目Data, so that array must have at least
        ' two elements.
        lblH2.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm2
        lblH3.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm3
        lblH4.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm4
        lblH5.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm5
        lblH6.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm6
        lblH7.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm7
        lblH8.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm8
        lblH9.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm9
        lblH10.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm10
        lblH11.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm11
        lblH12.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm12

        ' Trim makes an all-space heading count as empty. A blank thirteenth or fourteenth heading
        ' therefore falls back to the fixed captions given here.
        If Trim(gudt帳票ヘッダー項目Data(Index).mstrHeaderNm13) = "" Then
            lblH51.Text = "数量"
        Else
            lblH51.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm13
        End If

        If Trim(gudt帳票ヘッダー項目Data(Index).mstrHeaderNm14) = "" Then
            lblH52.Text = "単価"
        Else
            lblH52.Text = gudt帳票ヘッダー項目Data(Index).mstrHeaderNm14
        End If

    End Sub

    ''' <summary>
    ''' 検索設定内容出力部分のサブルーチン処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub sub検索条件設定処理()
        ' Counts the flagged items found so far and gives the next free slot in udtFromTo. Slot 0
        ' is never filled.
        Dim mintKensakuCount As Integer = 0
        ' Starts with one element, slot 0. ReDim Preserve grows it by one slot per flagged item
        ' and keeps the pairs already stored.
        Dim udtFromTo(0) As FromToData
        Dim intpro As Integer
        Dim strKikanSTDate As Date
        Dim intEndDay As Integer

        ''//検索範囲指定項目
        For intpro = 1 To 15 Step 1
            ' Copies the From and To text for items 1 to 15 whose mintFlag is 1, in item order.
            ' The k-th flagged item lands in udtFromTo(k) whatever its item number, so for example
            ' with only items 2 and 5 flagged, slot 1 holds item 2 and slot 2 holds item 5.
            With gFrmプリント範囲
                Select Case intpro
                    Case 1
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txt店舗From.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txt店舗To.Text
                        End If
                    Case 2
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txt年月From.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txt年月To.Text
                        End If
                    Case 3
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txt日付From.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txt日付To.Text
                        End If
                    Case 4
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txt大分類From.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txt大分類To.Text
                        End If
                    Case 5
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txt分類From.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txt分類To.Text
                        End If
                    Case 6
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txt部門From.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txt部門To.Text
                        End If
                    Case 7
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txt仕入先From.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txt仕入先To.Text
                        End If
                    Case 8
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txtメーカーFrom.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txtメーカーTo.Text
                        End If
                    Case 9
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txt商品From.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txt商品To.Text
                        End If
                    Case 10
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txt得意先From.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txt得意先To.Text
                        End If
                    Case 11
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txt担当者From.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txt担当者To.Text
                        End If
                    Case 12
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txtクラスFrom.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txtクラスTo.Text
                        End If
                    Case 13
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txt委託From.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txt委託To.Text
                        End If
                    Case 14
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txtレポートFrom.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txtレポートTo.Text
                        End If
                    Case 15
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            mintKensakuCount = mintKensakuCount + 1
                            ReDim Preserve udtFromTo(mintKensakuCount)
                            udtFromTo(mintKensakuCount).strFrom = gFrmプリント範囲.txtレジFrom.Text
                            udtFromTo(mintKensakuCount).strTo = gFrmプリント範囲.txtレジTo.Text
                        End If
                End Select
            End With
        Next

        ''//印字項目指定
        For intpro = 1 To 15 Step 1
            ' This loop dispatches on mintIndex rather than intpro, and only values 1, 3, 4 and 5
            ' print anything. It reads udtFromTo by fixed slots 1 to 5, so those slots match items
            ' 1 to 5 only when each of them was flagged, and slot 5 exists only after at least
            ' five flagged pairs.
            With gFrmプリント範囲
                ''----------------------------
                Select Case .gudt項目Data(intpro).mintIndex
                        ''----------------------------
                    Case 1          '店舗
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            ' The To side and its separator label appear only when mintToTxtFlag
                            ' is 1. Otherwise the condition prints as a single From value.
                            If .gudt項目Data(intpro).mintToTxtFlag = 1 Then

                                Me.lbl1Kara.Visible = True
                                Me.lbl1To.Visible = True
                                Me.lbl1To.Text = udtFromTo(1).strTo

                            End If

                            Me.lbl1.Visible = True
                            Me.lbl1From.Visible = True
                            Me.lbl1.Text = Replace(.gudt項目Data(intpro).mstrName, "*", "")
                            Me.lbl1From.Text = udtFromTo(1).strFrom

                        End If

                        ''----------------------------
                    Case 3, 4          '仕入日付、締日付
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            If .gudt項目Data(intpro).mintToTxtFlag = 1 Then
                                ' udtFromTo(5).strFrom must hold integer text. A value of 0
                                ' selects a plain date range taken from slot 3. Any other value is
                                ' a day of the month, combined with the year-month text in slot 2.
                                If CInt(udtFromTo(5).strFrom) = 0 Then
                                    Me.lbl9Kara.Visible = True
                                    Me.lbl9To.Visible = True
                                    Me.lbl9To.Text = udtFromTo(3).strTo
                                Else
                                    ' When a day is given, the To side stays hidden even if
                                    ' mintToTxtFlag is 1. lbl9To still receives slot 5's To text
                                    ' but does not show it.
                                    Me.lbl9Kara.Visible = False
                                    Me.lbl9To.Visible = False
                                    Me.lbl9To.Text = udtFromTo(5).strTo
                                End If
                            End If
                            Me.lbl9.Visible = True
                            Me.lbl9From.Visible = True
                            ' The same test on slot 5 chooses both the caption and the From text,
                            ' so the caption and value always come from the same branch.
                            If CInt(udtFromTo(5).strFrom) = 0 Then
                                Me.lbl9.Text = "基準日付"
                                Me.lbl9From.Text = udtFromTo(3).strFrom
                            Else
                                Me.lbl9.Text = "締日"
                                ' A value of 99 means the last day of the month. The year-month
                                ' digits times 100 plus 1 give the first day, DaysInMonth on that
                                ' date gives the day count, and the same digits times 100 plus
                                ' that count give the printed date. A 30-day month ends in "/30".
                                If CInt(udtFromTo(5).strFrom) = 99 Then
                                    strKikanSTDate = Format(CInt(Replace(udtFromTo(2).strFrom, "/", "")) * 100 + 1, "0000/00/00")
                                    intEndDay = System.DateTime.DaysInMonth(strKikanSTDate.Year, strKikanSTDate.Month)
                                    Me.lbl9From.Text = Format(CInt(Replace(udtFromTo(2).strFrom, "/", "")) * 100 + intEndDay, "0000/00/00")
                                Else
                                    ' Other values are used as the day directly. For example, 15
                                    ' gives the year-month followed by "/15". Slot 2's From text
                                    ' must reduce to digits once its slashes are removed.
                                    Me.lbl9From.Text = Format(CInt(Replace(udtFromTo(2).strFrom, "/", "")) * 100 + CInt(udtFromTo(5).strFrom), "0000/00/00")
                                End If
                            End If
                        End If

                        ''----------------------------
                    Case 5     '大分類
                        If .gudt項目Data(intpro).mintFlag = 1 Then
                            If .gudt項目Data(intpro).mintToTxtFlag = 1 Then
                                Me.lbl2Kara.Visible = True
                                Me.lbl2To.Visible = True
                                Me.lbl2To.Text = udtFromTo(4).strTo

                            End If

                            Me.lbl2.Visible = True
                            Me.lbl2From.Visible = True
                            Me.lbl2.Text = Replace(.gudt項目Data(intpro).mstrName, "*", "")
                            Me.lbl2From.Text = udtFromTo(4).strFrom

                        End If
                        ''----------------------------
                End Select

                ''----------------------------
            End With
        Next

        Dim indx As Integer

        ''//各ラジオボックス値を設定
        ''//順設定-------------------------------------------
        indx = 1
        ' Each radio box entry prints its group name, two spaces and one of two choice names,
        ' picked by a global boolean. An entry whose mintFlag is not 1 leaves its label as the
        ' layout set it.
        If gudtラジオボックス項目Data(indx).mintFlag = 1 Then
            Me.lbl11.Visible = True
            If gblnOrderByCD = True Then
                Me.lbl11.Text = gudtラジオボックス項目Data(indx).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(indx).mstrchkNm1
            Else
                Me.lbl11.Text = gudtラジオボックス項目Data(indx).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(indx).mstrchkNm2
            End If
        End If

        ''//前残有り設定-------------------------------------------
        indx = 2
        ' The second entry works the same way, with gblnZanariOnly choosing between the two choice
        ' names.
        If gudtラジオボックス項目Data(indx).mintFlag = 1 Then
            Me.lbl12.Visible = True
            If gblnZanariOnly = True Then
                Me.lbl12.Text = gudtラジオボックス項目Data(indx).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(indx).mstrchkNm1
            Else
                Me.lbl12.Text = gudtラジオボックス項目Data(indx).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(indx).mstrchkNm2
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs when the group footer formats. It prints the type 2 amounts summed by FetchData since
    ''' the previous footer, then clears the totals for the next group.
    ''' </summary>
    Private Sub GrpFTS_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFTS.Format
        ''Summary
        Me.txtTS_SIIRE.Text = Format(mdecSum_Siire, "###,###,##0")
        Me.txtTS_HENPIN.Text = Format(mdecSum_Henpin, "###,###,##0")
        Me.txtTS_TAX.Text = Format(mdecSum_Tax, "###,###,##0")
        Me.txtTS_SONOTA.Text = Format(mdecSum_Sonota, "###,###,##0")
        Me.txtTS_HARAI.Text = Format(mdecSum_Harai, "###,###,##0")
        ' Clearing the totals after printing keeps each footer a per-group total, since without it
        ' the amounts would accumulate across groups. mdecMae_Zan is not cleared here and restarts
        ' only at the next type 0 row.
        mdecSum_Siire = 0
        mdecSum_Henpin = 0
        mdecSum_Tax = 0
        mdecSum_Sonota = 0
        mdecSum_Harai = 0
        ' Resetting the count makes alternate shading in the next group start at White.
        mintColorCount = 0
    End Sub
End Class
