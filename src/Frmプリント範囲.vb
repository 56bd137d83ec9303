Imports System.Data.OracleClient

Namespace Global.Frmプリント範囲

    ''' <summary>
    ''' 条件入力画面 (entry form). SKELETON: members declared, behaviour to come.
    ''' </summary>
    Public Class mFrmプリント範囲
        Inherits Form

        Public Structure 項目
            Public mstrName As String
            Public mintFlag As Integer
            Public mintKey As Integer
            Public mintPosX As Integer
            Public mintPosY As Integer
            Public mintIndex As Integer
            Public mintTabStop As Integer
            Public mintHome As Integer
            Public mintOrder As Integer
            Public mintNoteFlag As Integer
            Public mstrNoteContents As String
            Public mintToTxtFlag As Integer
            Public mstrInitFrom As String
            Public mstrInitTo As String
            Public mlngInitFrom As Long
            Public mlngInitTo As Long
            Public mintNnsMaxByte As Integer
            Public mintCopyFlag As Integer
            Public mstrMemo1 As String
            Public mstrMemo2 As String
        End Structure

        Public Structure チェックボックス項目
            Public mintFlag As Integer
            Public mstrGbxNm As String
            Public mintLocationX As Integer
            Public mintLocationY As Integer
            Public mintSizeWidth As Integer
            Public mintSizeHeight As Integer
            Public mblnchkNm1Flag As Boolean
            Public mintchkNm1_X As Integer
            Public mintchkNm1_Y As Integer
            Public mstrchkNm1 As String
            Public mblnchkNm1_Chk As Boolean
            Public mblnchkNm2Flag As Boolean
            Public mintchkNm2_X As Integer
            Public mintchkNm2_Y As Integer
            Public mstrchkNm2 As String
            Public mblnchkNm2_Chk As Boolean
            Public mblnchkNm3Flag As Boolean
            Public mintchkNm3_X As Integer
            Public mintchkNm3_Y As Integer
            Public mstrchkNm3 As String
            Public mblnchkNm3_Chk As Boolean
            Public mblnchkNm4Flag As Boolean
            Public mintchkNm4_X As Integer
            Public mintchkNm4_Y As Integer
            Public mstrchkNm4 As String
            Public mblnchkNm4_Chk As Boolean
            Public mblnchkNm5Flag As Boolean
            Public mintchkNm5_X As Integer
            Public mintchkNm5_Y As Integer
            Public mstrchkNm5 As String
            Public mblnchkNm5_Chk As Boolean
            Public mblnchkNm6Flag As Boolean
            Public mintchkNm6_X As Integer
            Public mintchkNm6_Y As Integer
            Public mstrchkNm6 As String
            Public mblnchkNm6_Chk As Boolean
            Public mblnchkNm7Flag As Boolean
            Public mintchkNm7_X As Integer
            Public mintchkNm7_Y As Integer
            Public mstrchkNm7 As String
            Public mblnchkNm7_Chk As Boolean
            Public mblnchkNm8Flag As Boolean
            Public mintchkNm8_X As Integer
            Public mintchkNm8_Y As Integer
            Public mstrchkNm8 As String
            Public mblnchkNm8_Chk As Boolean
        End Structure

        Public Structure 帳票ヘッダー項目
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
            Public mstrHeaderNm15 As String
            Public mstrHeaderNm16 As String
            Public mstrHeaderNm17 As String
            Public mstrHeaderNm18 As String
            Public mstrHeaderNm19 As String
            Public mstrHeaderNm20 As String
            Public mstrHeaderNm21 As String
            Public mstrHeaderNm22 As String
            Public mstrHeaderNm23 As String
            Public mstrHeaderNm24 As String
            Public mstrHeaderNm25 As String
            Public mstrHeaderNm26 As String
            Public mstrHeaderNm27 As String
            Public mstrHeaderNm28 As String
            Public mstrHeaderNm29 As String
            Public mstrHeaderNm30 As String
        End Structure

        Public Structure Command項目
            Public mstrConnand As String
        End Structure

        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
        Public Event Frmプリント範囲_Lost(ByVal e As Integer)
        Public Event Frmプリント範囲_Got(ByVal e As Integer)
        Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)

        Public mcnnMate As OracleConnection
        Public gobjCommDB As clsCommDB.mclsCommDB
        Public mstr画面定義_File As String
        Public gudtCommandData() As Command項目
        Public gudtチェックボックス項目Data() As チェックボックス項目
        Public gudtラジオボックス項目Data() As チェックボックス項目
        Public gudt項目Data() As 項目
        Public Fkey(24) As Boolean
        Public mblnChk_Cancel As Boolean
        Public mblnERR_On As Boolean
        Public gblnSNAME_Home_get As Boolean
        Public glngIni担当者 As Long
        Public gdtbDbnri As New DataTable
        Public lbl年月 As New Label
        Public CntHP As New cntHeader
        Public CntFP As New cntFunction
        Public gFrm店舗選択 As New mFrm店舗選択
        Public gFrm部門選択 As New mFrm部門選択
        Public gFrm仕入選択 As New mFrm仕入選択
        Public gFrmメーカー選択 As New mFrmメーカー選択
        Public gFrm季節選択 As New mFrm季節選択

        Public txt店舗From As New NnsTextBox.NnsTextBox
        Public txt店舗To As New NnsTextBox.NnsTextBox
        Public txt年月From As New NnsTextBox.NnsTextBox
        Public txt年月To As New NnsTextBox.NnsTextBox
        Public txt日付From As New NnsTextBox.NnsTextBox
        Public txt日付To As New NnsTextBox.NnsTextBox
        Public txt大分類From As New NnsTextBox.NnsTextBox
        Public txt大分類To As New NnsTextBox.NnsTextBox
        Public txt分類From As New NnsTextBox.NnsTextBox
        Public txt分類To As New NnsTextBox.NnsTextBox
        Public txt部門From As New NnsTextBox.NnsTextBox
        Public txt部門To As New NnsTextBox.NnsTextBox
        Public txt仕入先From As New NnsTextBox.NnsTextBox
        Public txt仕入先To As New NnsTextBox.NnsTextBox
        Public txtメーカーFrom As New NnsTextBox.NnsTextBox
        Public txtメーカーTo As New NnsTextBox.NnsTextBox
        Public txt商品From As New NnsTextBox.NnsTextBox
        Public txt商品To As New NnsTextBox.NnsTextBox
        Public txt得意先From As New NnsTextBox.NnsTextBox
        Public txt得意先To As New NnsTextBox.NnsTextBox
        Public txt担当者From As New NnsTextBox.NnsTextBox
        Public txt担当者To As New NnsTextBox.NnsTextBox
        Public txtクラスFrom As New NnsTextBox.NnsTextBox
        Public txtクラスTo As New NnsTextBox.NnsTextBox
        Public txt委託From As New NnsTextBox.NnsTextBox
        Public txt委託To As New NnsTextBox.NnsTextBox
        Public txtレポートFrom As New NnsTextBox.NnsTextBox
        Public txtレポートTo As New NnsTextBox.NnsTextBox
        Public txtレジFrom As New NnsTextBox.NnsTextBox
        Public txtレジTo As New NnsTextBox.NnsTextBox
        Public txt品番From As New NnsTextBox.NnsTextBox
        Public txt品番to As New NnsTextBox.NnsTextBox
        Public txtカラーFrom As New NnsTextBox.NnsTextBox
        Public txtカラーTo As New NnsTextBox.NnsTextBox
        Public txtサイズFrom As New NnsTextBox.NnsTextBox
        Public txtサイズTo As New NnsTextBox.NnsTextBox
        Public txt季節From As New NnsTextBox.NnsTextBox
        Public txt季節To As New NnsTextBox.NnsTextBox
        Public txt年月日From As New NnsTextBox.NnsTextBox
        Public txt年月日To As New NnsTextBox.NnsTextBox
        Public txt年月日２From As New NnsTextBox.NnsTextBox
        Public txt年月日２To As New NnsTextBox.NnsTextBox
        Public txt年月日３From As New NnsTextBox.NnsTextBox
        Public txt年月日３To As New NnsTextBox.NnsTextBox
        Public txt年月日４From As New NnsTextBox.NnsTextBox
        Public txt年月日４To As New NnsTextBox.NnsTextBox
        Public chk1_1 As New CheckBox
        Public chk1_2 As New CheckBox
        Public chk1_3 As New CheckBox
        Public chk1_4 As New CheckBox
        Public chk1_5 As New CheckBox
        Public chk1_6 As New CheckBox
        Public chk1_7 As New CheckBox
        Public chk1_8 As New CheckBox
        Public chk2_1 As New CheckBox
        Public chk2_2 As New CheckBox
        Public chk2_3 As New CheckBox
        Public chk2_4 As New CheckBox
        Public chk2_5 As New CheckBox
        Public chk2_6 As New CheckBox
        Public chk2_7 As New CheckBox
        Public chk2_8 As New CheckBox
        Public rbn1_1 As New RadioButton
        Public rbn1_2 As New RadioButton
        Public rbn1_3 As New RadioButton
        Public rbn1_4 As New RadioButton
        Public rbn1_5 As New RadioButton
        Public rbn1_6 As New RadioButton
        Public rbn1_7 As New RadioButton
        Public rbn1_8 As New RadioButton
        Public rbn2_1 As New RadioButton
        Public rbn2_2 As New RadioButton
        Public rbn2_3 As New RadioButton
        Public rbn2_4 As New RadioButton
        Public rbn2_5 As New RadioButton
        Public rbn2_6 As New RadioButton
        Public rbn2_7 As New RadioButton
        Public rbn2_8 As New RadioButton
        Public rbn3_1 As New RadioButton
        Public rbn3_2 As New RadioButton
        Public rbn3_3 As New RadioButton
        Public rbn3_4 As New RadioButton
        Public rbn3_5 As New RadioButton
        Public rbn3_6 As New RadioButton
        Public rbn3_7 As New RadioButton
        Public rbn3_8 As New RadioButton

        Public Sub subFkey_Function()
        End Sub

    End Class

End Namespace
