Namespace Global.Frmプリント範囲

    ''' <summary>
    ''' 部門の自由選択一覧（表 BUMON）。mudtBUMON_SET(0 ～ mintBumon_Max - 1) にコードとチェックを持つ。
    ''' </summary>
    Public Class mFrm部門選択
        Inherits mFrm選択

        Public Structure BUMON_SET
            Public blnBSEL As Boolean
            Public intCd As Integer
        End Structure
        Public mintBumon_Max As Integer
        Public mudtBUMON_SET() As BUMON_SET

        ''' <summary>
        ''' Only the caption is set. The list and the OK button come from the base constructor.
        ''' </summary>
        Public Sub New()
            Text = "部門選択"
        End Sub

        ''' <summary>
        ''' Runs after each close. It rebuilds the array from scratch in list order, one entry per
        ''' master row, and leaves it empty when there are none.
        ''' </summary>
        Protected Overrides Sub subSET(ByVal intCd() As Integer, ByVal blnSel() As Boolean)
            mintBumon_Max = intCd.Length
            ReDim mudtBUMON_SET(mintBumon_Max - 1)
            For i = 0 To mintBumon_Max - 1
                mudtBUMON_SET(i).intCd = intCd(i)
                mudtBUMON_SET(i).blnBSEL = blnSel(i)
            Next
        End Sub
    End Class

End Namespace
