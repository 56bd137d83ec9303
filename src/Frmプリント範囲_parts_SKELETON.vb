Namespace Global.Frmプリント範囲

    ''' <summary>
    ''' SKELETON
    ''' </summary>
    Public Class cntHeader
        Inherits UserControl
        Public mcntHP_NAME(11) As String
        Public Sub mcntHP_Init()
        End Sub
        Public Sub mcntHP_Disp()
        End Sub
    End Class

    Public Class cntFunction
        Inherits UserControl
        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPintPbar(1) As Integer
        Public mcntFPstrMsg As String
        Public Sub mcntFP_Init()
        End Sub
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
        End Sub
    End Class

    Public Class mFrm店舗選択
        Inherits Form
        Public Structure TENPO_SET
            Public blnTSEL As Boolean
            Public intCd As Integer
        End Structure
        Public mintTenpo_Max As Integer
        Public mudtTENPO_SET() As TENPO_SET
    End Class

    Public Class mFrm部門選択
        Inherits Form
        Public Structure BUMON_SET
            Public blnBSEL As Boolean
            Public intCd As Integer
        End Structure
        Public mintBumon_Max As Integer
        Public mudtBUMON_SET() As BUMON_SET
    End Class

    Public Class mFrm仕入選択
        Inherits Form
        Public Structure SIIRE_SET
            Public blnSEL As Boolean
            Public intCd As Integer
        End Structure
        Public mintSiire_Max As Integer
        Public mudtSiire_SET() As SIIRE_SET
    End Class

    Public Class mFrmメーカー選択
        Inherits Form
        Public Structure MAKER_SET
            Public blnSEL As Boolean
            Public intCd As Integer
        End Structure
        Public mintmaker_Max As Integer
        Public mudtmaker_SET() As MAKER_SET
    End Class

    Public Class mFrm季節選択
        Inherits Form
        Public Structure KISETU_SET
            Public blnSEL As Boolean
            Public intCd As Integer
        End Structure
        Public mintKisetu_Max As Integer
        Public mudtKISETU_SET() As KISETU_SET
    End Class

End Namespace
