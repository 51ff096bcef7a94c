''' <summary>
''' プリント範囲指定画面：印刷条件を入力し、印刷で帳票を MT0806A.pdf に出力する
''' </summary>
Public Class Frmプリント範囲
    Inherits Form

    ''' <summary>検索範囲指定項目</summary>
    Public Structure 項目Data
        ''' <summary>
        ''' OnLoad lays out an item only when this is exactly 1. Any other value, including the
        ''' default 0 of an unset element, leaves its label and both text boxes off the form.
        ''' </summary>
        Public mintFlag As Integer          ''// 1：入力・印字する
        ''' <summary>
        ''' This is checked only for shown items: when it is 1, the "～" label and the To box follow
        ''' the From box on the same row.
        ''' </summary>
        Public mintToTxtFlag As Integer     ''// 1：To も入力・印字する
        Public mintIndex As Integer         ''// 帳票の印字位置
        ''' <summary>
        ''' The name is used verbatim as the label text, so a leading * shows on screen.
        ''' </summary>
        Public mstrName As String           ''// 項目名（* は必須）
    End Structure

    ''' <summary>
    ''' Item n (1 to 15) owns the text boxes at positions 2n-2 and 2n-1 of the array built in
    ''' OnLoad; element 0 is never read there.
    ''' </summary>
    Public gudt項目Data(15) As 項目Data

    Public txt店舗From As New TextBox, txt店舗To As New TextBox
    Public txt年月From As New TextBox, txt年月To As New TextBox
    Public txt日付From As New TextBox, txt日付To As New TextBox
    Public txt大分類From As New TextBox, txt大分類To As New TextBox
    Public txt分類From As New TextBox, txt分類To As New TextBox
    Public txt部門From As New TextBox, txt部門To As New TextBox
    Public txt仕入先From As New TextBox, txt仕入先To As New TextBox
    Public txtメーカーFrom As New TextBox, txtメーカーTo As New TextBox
    Public txt商品From As New TextBox, txt商品To As New TextBox
    Public txt得意先From As New TextBox, txt得意先To As New TextBox
    Public txt担当者From As New TextBox, txt担当者To As New TextBox
    Public txtクラスFrom As New TextBox, txtクラスTo As New TextBox
    Public txt委託From As New TextBox, txt委託To As New TextBox
    Public txtレポートFrom As New TextBox, txtレポートTo As New TextBox
    Public txtレジFrom As New TextBox, txtレジTo As New TextBox
    Public WithEvents btn印刷 As New Button With {.Text = "印刷"}

    ''' <summary>
    ''' mintFlag が 1 の項目ごとに項目名と From（mintToTxtFlag が 1 なら ～ To も）を並べる
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' The order here fixes which boxes each item uses, whatever the item's name: item 5, for
        ' example, takes positions 8 and 9, which are txt分類From and txt分類To.
        Dim txtBoxes() As TextBox = {txt店舗From, txt店舗To, txt年月From, txt年月To, txt日付From, txt日付To,
            txt大分類From, txt大分類To, txt分類From, txt分類To, txt部門From, txt部門To, txt仕入先From, txt仕入先To,
            txtメーカーFrom, txtメーカーTo, txt商品From, txt商品To, txt得意先From, txt得意先To, txt担当者From, txt担当者To,
            txtクラスFrom, txtクラスTo, txt委託From, txt委託To, txtレポートFrom, txtレポートTo, txtレジFrom, txtレジTo}
        Dim intTop As Integer = 12

        Text = gHeaderTitle & " " & gstrPGMID
        For intpro = 1 To 15
            If gudt項目Data(intpro).mintFlag <> 1 Then Continue For
            Controls.Add(New Label With {.Text = gudt項目Data(intpro).mstrName, .Left = 12, .Top = intTop + 3, .Width = 90})
            txtBoxes(intpro * 2 - 2).SetBounds(110, intTop, 100, 20)
            Controls.Add(txtBoxes(intpro * 2 - 2))
            If gudt項目Data(intpro).mintToTxtFlag = 1 Then
                Controls.Add(New Label With {.Text = "～", .Left = 215, .Top = intTop + 3, .Width = 20})
                txtBoxes(intpro * 2 - 1).SetBounds(240, intTop, 100, 20)
                Controls.Add(txtBoxes(intpro * 2 - 1))
            End If
            intTop = intTop + 28
        Next
        ' With five items shown, intTop ends at 12 + 5×28 = 152, so the button spans 160 to 188
        ' and the client area is 200 high.
        btn印刷.SetBounds(240, intTop + 8, 100, 28)
        Controls.Add(btn印刷)
        ClientSize = New Size(360, intTop + 48)
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' 印刷：印刷SEQ を進め、帳票を作成して作業フォルダの MT0806A.pdf に出力する
    ''' </summary>
    Private Sub btn印刷_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn印刷.Click
        gobjCommDB.subPrintSEQ_999加算()
        Dim rpt As New RptMT0806A_Out
        rpt.Run()
        gcntFP.Hide()
        Dim pdf As New DataDynamics.ActiveReports.Export.Pdf.PdfExport
        ' The file goes to the process's current directory, not to the executable's folder where
        ' modMain reads the ini.
        pdf.Export(rpt.Document, Path.Combine(Environment.CurrentDirectory, "MT0806A.pdf"))
    End Sub

End Class
