Namespace Global.Frmプリント範囲

    ''' <summary>
    ''' 自由選択の結果だけを持つ（この帳票では開かれない）。
    ''' </summary>
    Public Class mFrmメーカー選択
        Inherits Form

        ''' <summary>
        ''' A code paired with its checked flag, the same shape the mFrm選択 subclasses fill from
        ''' their lists.
        ''' </summary>
        Public Structure MAKER_SET
            Public blnSEL As Boolean
            Public intCd As Integer
        End Structure
        Public mintmaker_Max As Integer
        Public mudtmaker_SET() As MAKER_SET
    End Class

End Namespace
