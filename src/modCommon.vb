''' <summary>
''' 共通定義：帳票・画面が参照するグローバル変数と構造体
''' </summary>
Public Module modCommon

    ''' <summary>検索条件の From～To</summary>
    Public Structure FromToData
        Public strFrom As String
        Public strTo As String
    End Structure

    ''' <summary>帳票の明細列見出し（13：数量、14：単価、空白なら既定の見出し）</summary>
    Public Structure 帳票ヘッダー項目Data
        Public mstrHeaderNm1 As String
        Public mstrHeaderNm2 As String
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Public mstrHeaderNm6 As String
        Public mstrHeaderNm7 As String
        Public mstrHeaderNm8 As String
        Public mstrHeaderNm9 As String
        Public mstrHeaderNm10 As String
        Public mstrHeaderNm11 As String
        Public mstrHeaderNm12 As String
        Public mstrHeaderNm13 As String
        Public mstrHeaderNm14 As String
    End Structure

    ''' <summary>ラジオボックスの印字行（mintFlag 1 で印字、chkNm1 / chkNm2 は選択肢名）</summary>
    Public Structure ラジオボックス項目Data
        Public mintFlag As Integer
        Public mstrGbxNm As String
        Public mstrchkNm1 As String
        Public mstrchkNm2 As String
    End Structure

    Public gdtbMain As DataTable            ''// 帳票データ（印字順）
    Public gdtbTenpo As DataTable           ''// 店舗マスタ（TENPO_CD, TENPO_NM）

    ''' <summary>
    ''' These six are filled from MT0806A.ini by sub初期処理. A key missing from the file leaves the
    ''' earlier value, which is 0 or False at start.
    ''' </summary>
    Public gintIniTotalPage As Integer      ''// 1：総ページ通し番号
    Public gintIni処理店舗 As Integer       ''// 99999：全店舗
    Public gintPrint_Up As Integer          ''// 0 以外：数量・単価を印字
    Public gblnItem As Boolean              ''// 商品明細あり
    Public gblnOrderByCD As Boolean         ''// コード順
    Public gblnZanariOnly As Boolean        ''// 前残有のみ

    Public gstrPGMID As String
    Public gstrVER As String
    Public gHeaderTitle As String

    Public gFrmプリント範囲 As Frmプリント範囲
    Public gobjCommDB As CommDB
    Public gcntFP As cntFP

    ''' <summary>
    ''' Only element 1 is filled by sub初期処理; element 0 keeps Nothing strings.
    ''' </summary>
    Public gudt帳票ヘッダー項目Data(1) As 帳票ヘッダー項目Data
    ''' <summary>
    ''' Elements 1 and 2 are filled by sub初期処理; element 0 keeps mintFlag 0.
    ''' </summary>
    Public gudtラジオボックス項目Data(2) As ラジオボックス項目Data

    ''' <summary>
    ''' 店舗マスタから店舗名称を取得する（無い場合は空文字）
    ''' </summary>
    Public Function gFnc店舗名称取得(ByVal intTenpo As Integer) As String
        ' This is a linear scan over gdtbTenpo, which sub初期処理 must already have loaded. The first
        ' row whose TENPO_CD matches wins, and a DBNull code throws in CInt. With rows (1, 本店) and
        ' (2, 駅前店), 2 gives 駅前店 and 3 falls through to the empty string.
        For Each row As DataRow In gdtbTenpo.Rows
            If CInt(row("TENPO_CD")) = intTenpo Then Return CStr(row("TENPO_NM"))
        Next
        Return ""
    End Function

End Module
