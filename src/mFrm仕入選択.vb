Namespace Global.Frmプリント範囲

    ''' <summary>
    ''' 仕入先の自由選択一覧（表 SIIRE）。mudtSiire_SET(0 ～ mintSiire_Max - 1) にコードとチェックを持つ。
    ''' </summary>
    Public Class mFrm仕入選択
        Inherits mFrm選択

        Public Structure SIIRE_SET
            Public blnSEL As Boolean
            Public intCd As Integer
        End Structure
        Public mintSiire_Max As Integer
        Public mudtSiire_SET() As SIIRE_SET

        ''' <summary>
        ''' The base constructor has already built the list and the OK button, so only the caption
        ''' is set here.
        ''' </summary>
        Public Sub New()
            Text = "仕入先選択"
        End Sub

        ''' <summary>
        ''' mFrm選択 calls this after each close. The array is rebuilt with one entry per master row
        ''' in list order, so 3 rows give indexes 0-2 and zero rows give an empty array.
        ''' </summary>
        Protected Overrides Sub subSET(ByVal intCd() As Integer, ByVal blnSel() As Boolean)
            mintSiire_Max = intCd.Length
            ReDim mudtSiire_SET(mintSiire_Max - 1)
            For i = 0 To mintSiire_Max - 1
                mudtSiire_SET(i).intCd = intCd(i)
                mudtSiire_SET(i).blnSEL = blnSel(i)
            Next
        End Sub
    End Class

End Namespace
