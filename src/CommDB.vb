''' <summary>
''' 共通DB情報：印刷ごとの連番
''' </summary>
Public Class CommDB

    ''' <summary>印刷SEQ（1～999、999 の次は 1）</summary>
    Public mintPrintSEQ_999 As Integer

    ''' <summary>印刷SEQ を次の番号に進める</summary>
    Public Sub subPrintSEQ_999加算()
        mintPrintSEQ_999 = mintPrintSEQ_999 Mod 999 + 1
    End Sub

End Class
