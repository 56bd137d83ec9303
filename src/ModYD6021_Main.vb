''' <summary>
''' Holds the process-wide state of the report program: program id and name, settings copied from
''' the common object's initial settings, period values, shared master-lookup objects and sub-forms,
''' definition arrays, work DataTables and the MainData accumulator. The form's Main creates the
''' objects, arrays and tables. Load fills the Ini fields and hands one database connection to every
''' object. The entry-form handlers read radio and check choices into the Rbn and Chk fields before
''' data is fetched. Two lookup functions resolve names through the shared other-name and shop
''' objects, and two helpers show a numbered message in the function-key panel or in a message box.
''' </summary>
Module ModYD6021_Main

    'プログラムID
    Public gstrPGMID As String = "YD6021  "

    '名称
    Public gstrName As String = "YD6021 払出大分類一覧表  "

    'base用レポートタイトル
    Public gHeaderTitle As String

    'オラクル接続
    Public mcnnMate As New System.Data.OracleClient.OracleConnection

    Public gstrAPL_PATH As String       'アプリケーションパス
    Public gstrVER As String            'プログラムバージョン

    ''' <summary>
    ''' Set by subCommand_処理 from the first comma field of the command line through Val, so an empty
    ''' field gives 0 and "1" gives 1.
    ''' </summary>
    Public gint処理タイプ As Integer    '0:新規登録　1:変更

    ''' <summary>
    ''' The function-key handler sets 1 before a preview, 2 before direct printing and 3 before the
    ''' PDF pass, then shows the report form.
    ''' </summary>
    Public gintPrintType As Integer     '0: <= 印刷 1:プレビュー

    Public Declare Function SetProcessDPIAware Lib "user32.dll" () As Integer

    '--------------------------------------------
    'アプリケーション初期設定項目
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    ''' <summary>
    ''' The F1 handler first replaces this with the entry form's value, and FormClosed writes it
    ''' back as five digits.
    ''' </summary>
    Public glngIni担当者 As Long
    Public gintIni複数起動 As Integer     '0=起動無し 1=起動有り
    Public gstrIniオラクル As String     '0：本番 1：テスト
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer

    Public gstrIniCSV_WRITE_PATH As String
    ''' <summary>
    ''' Replaced after a fully successful CSV write with the folder the user picked. It is the
    ''' dialog's start folder when gintIniCSV_WRITE_Last is 1, and it is written back on close.
    ''' </summary>
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer


    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String     '0：ログ無し　1：ログ有り

    Public gintIni端末Level As Integer      '2 = 一般　1=管理者レベル
    Public gintIni担当Level As Integer      '2 = 一般　1=管理者レベル
    Public gintIniメンテMode As Integer      '0 = 無し　1=有り
    Public gblnIni実行chk As Boolean      '0 = 無し　1=有り
    Public gintIniSuperPassWord As Integer  'パスワード設定 （２桁）
    Public gintIniPrintNo As Integer  'プリントＮｏ

    Public gintIni検索 As Integer   '0 = 指定なし　1= ブランド指定あり
    ''' <summary>
    ''' When this is 99999, the shop range typed on the entry form, or a selection list, is used.
    ''' Any other value pins the shop condition to this single code.
    ''' </summary>
    Public gintIni処理店舗 As Integer '本部の場合99999
    Public gstrIniプリンター As String      'ローカル指定プリンター名
    Public gintIni週開始曜日 As Integer     '0= 日曜　1= 月曜
    Public gintIni期首 As Integer '期首日付
    Public gintIni下代表示 As Integer
    Public gintIniTotalPage As Integer
    ''' <summary>
    ''' Load sets 0, then replaces it with VALUE1 of the other-name entry with main key 999 and sub
    ''' key 40 when that entry is found.
    ''' </summary>
    Public gintSyohnTenpoLock As Integer    '商品マスタ店舗限定（0;未使用 1:使用）。

    Public gint処理段階 As Integer
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gintEND_Time As Integer                  '処理終了時刻（　　　　）
    Public gintREC_CNT_IN_M As Integer              '入力レコード件数（　　　　）
    Public gintREC_CNT_IN_D As Integer              '入力レコード件数（　　　　）
    Public gintREC_CNT_OUT_M As Integer             '出力レコード件数（　　　　）
    Public gintREC_CNT_OUT_D As Integer             '出力レコード件数（　　　　）

    Public gint画面データTYPE As Integer    '　部署別、全店別
    Public gint外税率率 As Decimal

    Public gint期首 As Integer      　　　　    '期首（５）
    Public gint締日 As Integer      　　　　    '締日（２５）
    ''' <summary>
    ''' Start and end of the period as yyyyMMdd numbers. subDate_SET sets them from the period radio
    ''' choice, and they become the aggregation's period condition.
    ''' </summary>
    Public glngDate_S As Long
    Public glngDate_E As Long

    ''' <summary>
    ''' Receives the week start, fiscal start and closing day in Load and again before every fetch,
    ''' then derives week, month, quarter and year ranges around a given day.
    ''' </summary>
    Public gobj日付管理 As New clsDateControl    '日付管理クラス

    Public gblnTanto_GET As Boolean  '担当者表示
    Public gblnSNAME_Home_get As Boolean  '

    Public gblnBumonFree_Get As Boolean = False
    Public gblnMakerFree_Get As Boolean = False
    Public gblnkisetFree_Get As Boolean = False

    ''' <summary>
    ''' Copied from the first check group before each fetch. Together with gblnItemTenpo and
    ''' gblnAllTenpo it decides under which of three key variants each source row is added.
    ''' </summary>
    Public gblnBusyo As Boolean    '部署別

    ''' <summary>
    ''' Index of the first checked option in each radio group, from 1 to 8. It is 0 when the group's
    ''' definition flag is not 1 or nothing is checked.
    ''' </summary>
    Public gintRbn1_Type As Integer
    Public gintRbn2_Type As Integer
    Public gintRbn3_Type As Integer

    Public gblnChk1_On As Boolean    '当月判定有り

    Public gintRbn1_1_FLAG As Integer    '期間別フラグ
    Public gintRbn1_2_FLAG As Integer    '店舗別フラグ
    Public gintRbn1_3_FLAG As Integer    '店舗別フラグ

    Public gintRbn1_3_1_FLAG As Integer    '店舗別フラグ
    Public gintRbn1_3_2_FLAG As Integer    '店舗別フラグ
    Public gintRbn1_3_3_FLAG As Integer    '店舗別フラグ
    Public gintRbn1_3_4_FLAG As Integer    '店舗別フラグ

    Public gintRbn2_1_FLAG As Integer    '日別フラグ
    Public gintRbn2_2_FLAG As Integer    '週別フラグ
    Public gintRbn2_3_FLAG As Integer    '月別フラグ
    Public gintRbn2_4_FLAG As Integer    '４半期別フラグ
    Public gintRbn2_5_FLAG As Integer    '年別フラグ
    Public gintRbn2_6_FLAG As Integer    '期間指定フラグ

    Public gintRbn2_FLAG As Integer    '期間フラグ

    Public gstrPrinterNm As String          'ローカル指定プリンター名
    Public gblnチェックボックス_Mode As Boolean    '機能設定時true
    Public gblnPLU_Mode As Boolean

    '設定項目-------------------------------

    Public gblnItemTenpo As Boolean      '
    ''' <summary>
    ''' Set from chk1_1 to chk1_8 only when the first check group's definition flag is 1. The first
    ''' three feed the dept, shop and all-shop total switches.
    ''' </summary>
    Public gblnChk1_Flag1 As Boolean      '部署別
    Public gblnChk1_Flag2 As Boolean      '店部署設定時店別
    Public gblnChk1_Flag3 As Boolean      '非表示0
    Public gblnChk1_Flag4 As Boolean      '非表示0
    Public gblnChk1_Flag5 As Boolean      '非表示0
    Public gblnChk1_Flag6 As Boolean      '非表示0
    Public gblnChk1_Flag7 As Boolean      '非表示0
    Public gblnChk1_Flag8 As Boolean      '非表示0

    Public gblnChk2_Flag1 As Boolean      '集計行として表示
    Public gblnChk2_Flag2 As Boolean      '単独行として表示
    Public gblnChk2_Flag3 As Boolean      '０項目を印字する
    Public gblnChk2_Flag4 As Boolean      '次期出荷へ
    Public gblnChk2_Flag5 As Boolean      '非表示0
    Public gblnChk2_Flag6 As Boolean      '非表示0
    Public gblnChk2_Flag7 As Boolean      '非表示0
    Public gblnChk2_Flag8 As Boolean      '非表示0

    Public gblnAllTenpo As Boolean     '全店計
    Public gblnBosyuItem_Flag1 As Boolean     '店名及び部署名を表示
    Public gblnBosyuItem_Flag2 As Boolean     '届け先行として集計（部署・店舗）
    Public gblnBosyuItem_Flag3 As Boolean     '単発行として集計（部署・店舗）
    Public gblnBosyuItem_Flag4 As Boolean     '部署コード降順
    Public gblnBosyuItem_Flag5 As Boolean     '集計項目設定時品番
    Public gblnBosyuItem_Flag6 As Boolean     '全店計
    Public gblnBosyuItem_Flag7 As Boolean     '店名及び部署名を表示
    Public gblnBosyuItem_Flag8 As Boolean     '届け先行として集計（部署・店舗）

    Public gintBosyuItem1 As Integer     '1:部署計　2:単品計　計0

    Public gintCommandMode As Integer      '0:通常起動　1:Commandモード
    Public gintCom日付_TO As Integer     '    9=前月分 1=当月分　2=次月分

    Public gblnBusyo_SET_F As Boolean  '部署信号クエック
    '-----------------------

    Public Const gintINSERT As Integer = 0    'gcnn_mateオープン
    Public gblnMsgボタンフラグ As Boolean   '展開メニュー経由でtrue

    '-------------------------------------------------------------
    'ファンクションキー色設定
    Public gcolF表示 As Color
    Public gcolB表示 As Color

    Public gcolF即印字 As Color
    Public gcolB即印字 As Color

    Public gcolFＰＤＦ As Color
    Public gcolBＰＤＦ As Color

    Public gcolFＣＳＶ As Color
    Public gcolBＣＳＶ As Color


    ''' <summary>
    ''' Created anew in Main on each start and set to Nothing in FormClosed. Load gives each one the
    ''' common object's connection.
    ''' </summary>
    Public gobjCommDB As clsCommDB.mclsCommDB           '共通処理クラス
    Public gobjDBnri As clsDBNRI.mclsDBNRI              'データベース分類クラス
    Public gobjTenpo As clsTENPO.mclsTENPO              '店舗マスタクラス
    Public gobjBunri As clsBUNRI.mclsBUNRI              '分類マスタクラス
    Public gobjTanto As clsTANTO.mclsTANTO              '担当者マスタクラス
    Public gobjSystm As clsSYSTM.mclsSYSTM              'システムマスタクラス
    Public gobjSiire As clsSIIRE.mclsSIIRE              '仕入先マスタクラス
    Public gFrmMs_Get As frmMASTER_GET.mFrmM501_MasterGet
    Public gFrm集計明細 As Frm集計明細.mFrm集計明細      '
    Public gFrmプリント範囲 As Frmプリント範囲.mFrmプリント範囲      '
    Public gobjSNAME As clsSNAME.mclsSNAME      'その他名称マスタ呼出し

    ''' <summary>
    ''' Sized in Main. The entry form receives these same array objects in Shown, so writes through
    ''' either side are seen by both.
    ''' </summary>
    Public gudtCommandData() As Frmプリント範囲.mFrmプリント範囲.Command項目          'Commandコマンドデータ
    Public gudtチェックボックス項目Data() As Frmプリント範囲.mFrmプリント範囲.チェックボックス項目      '設定チェックボックス項目データ
    Public gudtラジオボックス項目Data() As Frmプリント範囲.mFrmプリント範囲.チェックボックス項目      '設定ラジオボックス項目データ
    Public gudt項目Data() As Frmプリント範囲.mFrmプリント範囲.項目          'Xmlデータのレイアウト対応する
    Public gudt帳票ヘッダー項目Data() As Frmプリント範囲.mFrmプリント範囲.帳票ヘッダー項目          'ｃｓｖ出力項目名を設定する

    Public gblnFrm売上Call As Boolean        '0=直接入力 True=仕入荷データ呼出
    Public gCallForm As String               '1条件指定画面からの呼出
    '--------------------------------
    Public Structure MainData
        Dim intTenpo As Integer
        Dim intBusyo As Integer
        Dim intATenpo As Integer
        Dim intABusyo As Integer
        Dim intDBnri As Integer
        Dim decKosu As Decimal
        Dim decDkei As Decimal
    End Structure
    ''' <summary>
    ''' Shared by the row-folding routines, which overwrite its key fields between the three total
    ''' passes. Its contents are valid only while one row is processed.
    ''' </summary>
    Public gItemData As MainData

    ''' <summary>
    ''' Result table keyed by out shop, out dept, in shop and in dept. Sorting replaces it with a
    ''' new table object, so no older reference should be held.
    ''' </summary>
    Public gdtbMain As DataTable     '作業用テーブル
    ''' <summary>
    ''' One row per major category inside the entered range. CD is the code, NAME the heading, and
    ''' NO the 1-based column pair it fills in gdtbMain.
    ''' </summary>
    Public gdtbSub As DataTable     '作業用テーブル
    Public gdtbShop As DataTable
    Public gdtbSNAME As DataTable     'その他名マスタからの読込み
    Public gdtbツール項目 As DataTable        'ツールボックス
    Public gdtbSyohn_H As DataTable     '商品マスタ　ヘッダー部分
    Public gdtbSyohn_D As DataTable     '商品マスタ　詳細部分
    Public gブランクstr As String

#Region "名称取得"
    '#######################################################################
    '#   その他名称取得処理
    '#       引数　intNm = コード
    '#
    '#       戻値　function = 名称
    '#
    '#
    '#######################################################################
    Public Function fncColor_Nm_Get(ByVal intNm As Integer) As String

        ' A zero code returns an empty string without a lookup. Otherwise the other-name master is
        ' queried with main key 1 and the code as sub key. When the lookup fails, the result is
        ' never assigned and the function returns Nothing.
        If intNm = 0 Then
            fncColor_Nm_Get = ""
            Exit Function
        End If

        With gobjSNAME
            Call .psb構造体内容初期化()
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 1
            .mudtSNAME(0).mlngSUB = intNm
            If .fncその他名_get() = True Then
                fncColor_Nm_Get = .mudtSNAME(0).mstrNM
            End If
        End With

    End Function
#End Region

#Region "店舗名取得"
    '#######################################################################
    '#   店舗名取得処理
    '#       引数　intNm = コード
    '#
    '#       戻値　function = 名称
    '#
    '#
    '#######################################################################
    Public Function fncTenpo_Nm_Get(ByVal intNm As Integer) As String

        ' Zero returns the fixed label 払出店舗 without a query. Other codes are looked up in the
        ' company's shop master, and a failed lookup returns Nothing.
        If intNm = 0 Then
            fncTenpo_Nm_Get = "払出店舗"
            Exit Function
        End If

        With gobjTenpo
            Call .psb構造体内容初期化()
            .mudtTENPO(0).mintKAISYA = gintIni会社
            .mudtTENPO(0).mintTENPO = intNm
            If .fnc店舗_get() = True Then
                fncTenpo_Nm_Get = .mudtTENPO(0).mstrNM
            End If
        End With

    End Function
#End Region


    Public Sub SubMSG_Display_1(ByVal intNO As Integer, _
                              ByVal LngSUB As Integer)

        With gobjCommDB
            ' Fetches the message numbered intNO/LngSUB into mstrMsg_1 and shows it with panel
            ' display mode 5. When the message is not found, the panel keeps its previous text.
            If gobjCommDB.FncGET_MSG(intNO, LngSUB) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
            End If
        End With

    End Sub

    Public Sub SubMSG_Display_2(ByVal intNO As Integer, _
                       ByVal LngSUB As Integer)

        ' A new message form is made for each call. Its sub_MSG_Disp receives the two numbers and
        ' three fixed arguments, and the reference is dropped afterwards.
        Dim frmD20_MsgBoxS As New FrmMsgBoxS

        frmD20_MsgBoxS.sub_MSG_Disp(intNO, LngSUB, False, True, "")

        frmD20_MsgBoxS = Nothing

    End Sub


End Module
