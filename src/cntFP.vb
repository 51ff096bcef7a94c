''' <summary>
''' 処理中表示：帳票作成の進捗をプログレスバーで表示する小窓
''' </summary>
Public Class cntFP
    Inherits Form

    ''' <summary>(0)：最大値、(1)：現在値</summary>
    Public mcntFPintPbar(1) As Integer
    Public ReadOnly pbar As New ProgressBar With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "処理中"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(300, 24)
        Controls.Add(pbar)
    End Sub

    ''' <summary>
    ''' 進捗を表示する（intKbn：呼出元の表示区分。どの区分も同じバーを表示する）
    ''' </summary>
    Public Sub cntsubFP_Disp(ByVal intKbn As Integer)
        ' Maximum is set before Value because ProgressBar throws when Value falls outside
        ' Minimum..Maximum, so callers must keep element 1 within 0..element 0. intKbn is not
        ' read.
        pbar.Maximum = mcntFPintPbar(0)
        pbar.Value = mcntFPintPbar(1)
        If Not Visible Then Show()
        pbar.Refresh()
    End Sub

End Class
