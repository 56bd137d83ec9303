Namespace Global.Frmプリント範囲

    ''' <summary>
    ''' 払出部署の自由選択一覧（表 TENPO）。mudtTENPO_SET(0 ～ mintTenpo_Max - 1) にコードとチェックを持つ。
    ''' </summary>
    Public Class mFrm店舗選択
        Inherits mFrm選択

        Public Structure TENPO_SET
            Public blnTSEL As Boolean
            Public intCd As Integer
        End Structure
        Public mintTenpo_Max As Integer
        Public mudtTENPO_SET() As TENPO_SET

        ''' <summary>
        ''' The base constructor builds the list and the OK button. This constructor sets only the
        ''' caption.
        ''' </summary>
        Public Sub New()
            Text = "払出部署選択"
        End Sub

        ''' <summary>
        ''' Runs after every close of the dialog. The old array is discarded and rebuilt in list
        ''' order, one entry per row, so no rows leave it empty.
        ''' </summary>
        Protected Overrides Sub subSET(ByVal intCd() As Integer, ByVal blnSel() As Boolean)
            mintTenpo_Max = intCd.Length
            ReDim mudtTENPO_SET(mintTenpo_Max - 1)
            For i = 0 To mintTenpo_Max - 1
                mudtTENPO_SET(i).intCd = intCd(i)
                mudtTENPO_SET(i).blnTSEL = blnSel(i)
            Next
        End Sub
    End Class

End Namespace
