Imports System.Data.OracleClient

Namespace Global.Frm集計明細

    ''' <summary>
    ''' SKELETON
    ''' </summary>
    Public Class mFrm集計明細
        Inherits Form

        Public Structure Para基本
            Public blnWhereFlag As Boolean
            Public lngFrom As Long
            Public lngTo As Long
            Public intGroup As Integer
        End Structure
        Public Structure ParaGet
            Public blnGetFlag As Boolean
        End Structure

        Public gcnnMate As OracleConnection
        Public gudtOutTable_1 As New DataTable
        Public gPara基本(50) As Para基本
        Public gPara取得(50) As ParaGet
        Public gPara明細(50) As ParaGet
        Public gintDataTableNo As Integer
        Public gintBaraType As Integer
        Public gblnFrmDisp As Boolean
        Public gintTanaDate As Integer
        Public gblnCancel As Boolean

        Public mblnTenpoFree As Boolean
        Public mudtTENPO_SET() As Integer
        Public mintTENPO_Free_MAX As Integer
        Public mblnBumonFree As Boolean
        Public mudtBUMON_SET() As Integer
        Public mintBUMON_Free_MAX As Integer
        Public mblnSiireFree As Boolean
        Public mudtSIIRE_SET() As Integer
        Public mintSIIRE_Free_MAX As Integer
        Public mblnMakerFree As Boolean
        Public mudtMAKER_SET() As Integer
        Public mintMAKER_Free_MAX As Integer
        Public mblnKisetuFree As Boolean
        Public mudtKISETU_SET() As Integer
        Public mintKISETU_Free_MAX As Integer

        Public Sub subPara_new()
        End Sub

    End Class

End Namespace
