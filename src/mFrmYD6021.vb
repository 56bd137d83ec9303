' Totals transfer-out quantities and amounts by source and destination shop and dept, with one
' column pair per major category, and outputs them as a preview, a print, a PDF or a CSV. Main
' creates the shared objects and runs this hidden form. Load opens the database and reads the
' settings and the XML screen definition, writing built-in lines when the file is absent. Shown
' configures the entry form, wires its events to the handlers here and shows it modally. On F5 to
' F8, the Out handler checks the inputs; Fncデータ取得実行 then numbers the categories in range, runs the
' aggregation form and folds its rows into gdtbMain.
Imports YD6021.ModYD6021_Main
Imports Frmプリント範囲.mFrmプリント範囲

Imports Frm集計明細.mFrm集計明細

Imports System.IO
Imports System.Xml.Serialization

Partial Public Class mFrmYD6021

    '-----<メンバー変数宣言>-----
    Private mblnDBOpen As Boolean                   'オラクルオープンフラグ
#Region "メンバー変数宣言"
    ''' <summary>
    ''' Relative to the application folder and starting with a backslash, so it can be appended
    ''' directly to the startup path. Shown also hands it to the entry form.
    ''' </summary>
    Private mstr画面定義_File As String = "\INI\YD6021_払出大分類一覧表.xml"
    Private mstrXml画面定義_File As String
    ''' <summary>
    ''' The definition file is read and written in Shift_JIS, so its Japanese labels come back
    ''' exactly as they were written.
    ''' </summary>
    Private Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' Holds the parsed definition. A successful Deserialize replaces it as a whole; when no file
    ''' exists, subXML_NoFile fills it with built-in lines.
    ''' </summary>
    Public mXml画面定義 As New XmlData
    ''' <summary>
    ''' One serializer serves both reading and writing. It maps the public string fields of XmlData
    ''' to elements by field name.
    ''' </summary>
    Dim serializer As New XmlSerializer(GetType(XmlData))

    ''' <summary>
    ''' Row count of gdtbMain after sorting. Zero makes the fetch report failure, so no output is
    ''' produced.
    ''' </summary>
    Private mdecRec_Cnt As Decimal = 0                  'レコード件数
    Private mdecRec_Cnt_M As Decimal = 0                'レコード件数
    Private mdecRec_Cnt_T As Decimal = 0                'レコード件数

    Private mTxtBox As NnsTextBox.NnsTextBox            '
    Private mintTag As Integer                          'タグ値
    ''' <summary>
    ''' Raw command-line argument text. It is captured in Load before the definition is read,
    ''' because subXml_to_項目Data splits it into gudtCommandData.
    ''' </summary>
    Private mstrCommand As String                       'コマンド
    ''' <summary>
    ''' Index of the entry item that last reported focus, so gFrmプリント範囲_Got reacts only when focus
    ''' moves to a different item.
    ''' </summary>
    Private mintBakGot_e As Integer
    Private mblnBumonFree_Get As Boolean = False
    Private mblnMakerFree_Get As Boolean = False
    Private mblnkisetFree_Get As Boolean = False


#End Region

    '############################################################################
    '#　機能： メイン関数
    '#
    '#　戻値： True  = 正常終了
    '#        False = 異常終了
    '############################################################################
    <System.STAThread()> _
    Public Shared Sub Main()
        ' The main form is tiny and kept off the taskbar (not disabled: Mono does not close a disabled
        ' form). Application.Run keeps the message loop alive while Shown opens the entry form.
        ' FormClosed releases the shared objects, so each start makes them anew here.
        gobjCommDB = New clsCommDB.mclsCommDB
        gobjSNAME = New clsSNAME.mclsSNAME
        gobjSystm = New clsSYSTM.mclsSYSTM
        gobjTenpo = New clsTENPO.mclsTENPO
        gobjBunri = New clsBUNRI.mclsBUNRI
        gobjDBnri = New clsDBNRI.mclsDBNRI
        gobjTanto = New clsTANTO.mclsTANTO
        gobjSiire = New clsSIIRE.mclsSIIRE
        gFrmMs_Get = New frmMASTER_GET.mFrmM501_MasterGet
        gFrm集計明細 = New Frm集計明細.mFrm集計明細
        gFrmプリント範囲 = New Frmプリント範囲.mFrmプリント範囲
        ' The bounds are upper indexes. Item data gets slots 0 to 23 for the 24 definition lines,
        ' slot 0 being the title. The other arrays are filled from index 1, so their slot 0 stays
        ' empty.
        ReDim gudt項目Data(23)
        ReDim gudtCommandData(5)
        ReDim gudtチェックボックス項目Data(2)
        ReDim gudtラジオボックス項目Data(3)
        ReDim gudt帳票ヘッダー項目Data(4)
        ' Only empty tables are created here. Load adds their columns, so nothing may read them
        ' before Load has run.
        gdtbMain = New DataTable
        gdtbSub = New DataTable
        gdtbSNAME = New DataTable
        gdtbSyohn_H = New DataTable
        System.Windows.Forms.Application.Run(New mFrmYD6021)
    End Sub

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

#End Region

#Region "終了"
    '############################################################################
    '#　機能： Finishイベント
    '#
    '#　戻値： なし
    '#
    '#　備考： 
    '############################################################################
    Private Sub mFrmYD6021_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Values the run may have changed go back into the common object's initial settings before
        ' psb共通終了: the staff code as five digits (123 becomes 00123), the staff level as one
        ' digit, and the last CSV folder.
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        gobjCommDB.psb共通終了()
        ' Only a connection this form opened in Load is closed. One that was already open when
        ' Load ran is left open.
        If mblnDBOpen = True Then
            gobjCommDB.mcnnMate.Close()
        End If


        ' Dropping the references lets Main start from fresh objects. Handlers that can still run
        ' afterwards, such as the focus-loss handler, test for Nothing.
        gobjCommDB = Nothing
        gobjTenpo = Nothing
        gobjBunri = Nothing
        gobjDBnri = Nothing
        gobjTanto = Nothing
        gobjSystm = Nothing
        gobjSiire = Nothing
        gFrmMs_Get = Nothing

        gFrm集計明細 = Nothing
        gFrmプリント範囲 = Nothing
        gobjSNAME = Nothing

    End Sub
#End Region

#Region "LOAD"
    '############################################################################
    '#　機能： LOADイベント
    '#
    '#　戻値： なし
    '#
    '#　備考： 
    '############################################################################

    Private Sub mFrmYD6021_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'プログラムバージョン
        gstrVER = "Ver " & Me.ProductVersion
        '----------------------------------------
        'APPLICATION_PATHの取得
        '---------------------------------------
        gstrAPL_PATH = Application.StartupPath

        ' The common object receives the application folder before its start routine runs.
        gobjCommDB.mstrPATH = gstrAPL_PATH

        ' On failure, End stops the process at once, so the Exit Sub after it is not reached.
        If gobjCommDB.pfc共通開始(Nothing) = False Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
            Exit Sub
        End If

        ''オラクルの接続
        If mcnnMate.State = ConnectionState.Closed Then
            ' Reached only when the module connection is closed. A failed open ends the process
            ' the same way.
            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
                Exit Sub
            End If
            ' Adopting the common object's connection and setting mblnDBOpen tells FormClosed that
            ' this form opened it and must close it.
            mcnnMate = gobjCommDB.mcnnMate
            mblnDBOpen = True
        Else
            ' An already open module connection is reused by the common object. mblnDBOpen False
            ' keeps FormClosed from closing it.
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False
        End If
        ' Every master object and both sub-forms get the same connection object, so all queries of
        ' this run share it.
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjBunri.mcnnMate = gobjCommDB.mcnnMate
        gobjDBnri.mcnnMate = gobjCommDB.mcnnMate
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate

        gFrm集計明細.gcnnMate = gobjCommDB.mcnnMate
        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate
        gobjSNAME.mcnnMate = gobjCommDB.mcnnMate
        ' Objects that show messages or use shared routines also get the common object itself. The
        ' system master object and the master-get form receive only the connection here.
        gobjTenpo.mobjcommDB = gobjCommDB
        gobjBunri.mobjcommDB = gobjCommDB
        gobjDBnri.mobjcommDB = gobjCommDB
        gobjTanto.mobjcommDB = gobjCommDB
        gobjSiire.mobjcommDB = gobjCommDB

        gFrmプリント範囲.gobjCommDB = gobjCommDB
        gobjSNAME.mobjcommDB = gobjCommDB

        '現在時刻取得
        gobjCommDB.pfcGetSysdate()
        ' A first start date and time come from the database clock. Later in Load they are
        ' overwritten by the local clock.
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        gintIni複数起動 = gobjCommDB.Xml初期設定.Xml複数起動
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last

        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last

        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG

        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo

        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示
        gintIniTotalPage = gobjCommDB.Xml初期設定.XmlTotalPage
        gintSyohnTenpoLock = 0

        ' Only the key fields of slot 0 are set before the read. The decimal VALUE1 is narrowed to
        ' Integer on assignment.
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999     '勘定科目
            .mudtSNAME(0).mlngSUB = 40    '勘定科目
            If .fncその他名_get() = True Then
                gintSyohnTenpoLock = .mudtSNAME(0).mdecVALUE1
            End If
        End With

        ' Command returns the argument text after the program name, or an empty string when there
        ' is none. subXml_to_項目Data splits it during the definition read below.
        mstrCommand = Command()
        '---------------------------------------
        '［XML］読込 「開く」
        '---------------------------------------
        subXml_画面定義_Read()
        ' A broken definition file has closed this form, and FormClosed has released the shared objects.
        If Me.IsDisposed Then Exit Sub

        ' The system master supplies the company's fiscal start and closing day. Both go into the
        ' date control together with the week start, and subDate_SET depends on these values.
        With gobjSystm
            .subシステム_Clear_All()
            .mudtSYSTM(0).mintKAISYA = gintIni会社
            .fncシステム_get()
            gint期首 = .mudtSYSTM(0).mintHAJIME
            gint締日 = .mudtSYSTM(0).mintSIME
            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日
        End With

        '日付取得
        gintSTART_Date = Format(Now, "yyyyMMdd")
        ' Both values are replaced by the local clock, as yyyyMMdd and HHmmss digit strings
        ' converted to integers.
        gintSTART_Time = Format(Now, "HHmmss")

        ' Columns are added to the empty tables made in Main. The Clear inside these routines
        ' removes rows only, and adding an existing column name again would throw, so each table
        ' instance is set up once.
        subMainDataTable_Set()
        subsubDataTable_Set()
        subSNAMEDataTable_Set()
        subSyohnDataTable_Set()

    End Sub
#End Region

    ''' <summary>
    ''' Runs after Load. It binds the entry form's events to the handlers below, shares the
    ''' definition arrays, sets up the header and function keys, presets choices, then blocks in
    ''' ShowDialog until the entry form closes.
    ''' </summary>
    Private Sub FrmYD6021_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Load closes the form on a broken definition file; Mono still raises Shown for it afterwards.
        If Me.IsDisposed Then Exit Sub
        '---ハンドル設定
        With gFrmプリント範囲
            '戻るイベント
            AddHandler .Frmプリント範囲_ShownGo, AddressOf gFrmプリント範囲_ShownGo
            AddHandler .Frmプリント範囲_Disp_New_Go, AddressOf gFrmプリント範囲_Disp_New_Go

            '終了イベント
            AddHandler .Frmプリント範囲_Out, AddressOf gFrmプリント範囲_Out
            AddHandler .Frmプリント範囲_TxtIn, AddressOf gFrmプリント範囲_TxtIn '
            AddHandler .Frmプリント範囲_Lost, AddressOf gFrmプリント範囲_Lost '
            AddHandler .Frmプリント範囲_Got, AddressOf gFrmプリント範囲_Got '
            AddHandler .Frmプリント範囲_Txtchg, AddressOf gFrmプリント範囲_TxtChg '
            AddHandler .Frmプリント範囲_Rbn1Chg, AddressOf gFrmプリント範囲_Rbn1Chg '
            AddHandler .Frmプリント範囲_Rbn2Chg, AddressOf gFrmプリント範囲_Rbn2Chg '
            AddHandler .Frmプリント範囲_Rbn3Chg, AddressOf gFrmプリント範囲_Rbn3Chg '

            AddHandler .Frmプリント範囲_Chk1Chg, AddressOf gFrmプリント範囲_Chk1Chg '
            AddHandler .Frmプリント範囲_Chk2chg, AddressOf gFrmプリント範囲_Chk2Chg '

            ' The entry form gets the same relative definition path.
            .mstr画面定義_File = mstr画面定義_File

            ReDim .gudtCommandData(gudtCommandData.Length)
            ' After the assignment, the entry form holds the same array object as the module.
            ' Later writes through either side, such as the preset checks below, are seen by both.
            .gudtCommandData = gudtCommandData

            ReDim .gudtチェックボックス項目Data(gudtチェックボックス項目Data.Length)
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data


            ReDim .gudtラジオボックス項目Data(gudtラジオボックス項目Data.Length)
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data
            '
            ReDim .gudt項目Data(gudt項目Data.Length)
            .gudt項目Data = gudt項目Data

            ' The report title is field 17 (Memo1) of the title definition line, with trailing
            ' blanks removed. With the built-in definition it is 払出大分類一覧表.
            gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd

            ' The caption is the program id followed by the title with every full-width and
            ' half-width space removed.
            .Text = gstrPGMID & Replace(Replace(gHeaderTitle, "　", ""), " ", "")

            ' Header slots: 0 title, 1 program name, 2 version, and 3 to 8 label/value pairs for
            ' shop, terminal and staff. Slot 11 takes the printer name.
            .CntHP.mcntHP_Init()
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_NAME(1) = gstrName
            .CntHP.mcntHP_NAME(2) = gstrVER

            .CntHP.mcntHP_NAME(3) = "店舗番号:"
            ' ####0 prints no leading zeros but at least one digit, so shop 7 shows as 7 and 0 as
            ' 0. Slot 8 is later redrawn with five digits.
            .CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")
            .CntHP.mcntHP_NAME(5) = "端末番号:"
            .CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")
            .CntHP.mcntHP_NAME(7) = "担当者:"
            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")

            ' The printer slot is filled only when the definition names a printer. Otherwise
            ' whatever mcntHP_Init left there stays.
            If Len(mXml画面定義.Xmlプリンター.Trim) > 0 Then
                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター    'Xmlプリンター
            End If

            .CntHP.mcntHP_Disp()

            ' Each key entry has an enabled flag, a key label, a caption and two colours. F5 to F9
            ' take their colours from the module's colour fields.
            .CntFP.mcntFP_Init()
            .CntFP.mcntFPintF_FUNC(0) = True
            .CntFP.mcntFPintF_FUNC(1) = True
            .CntFP.mcntFPstrL_NAME(1) = "F1"
            .CntFP.mcntFPstrB_NAME(1) = "終了"
            .CntFP.mcntFPcolBColor(1) = Color.LightCoral
            .CntFP.mcntFPcolFColor(1) = Color.Black

            .CntFP.mcntFPintF_FUNC(3) = False
            .CntFP.mcntFPstrL_NAME(3) = "F3"
            .CntFP.mcntFPstrB_NAME(3) = "中止"
            .CntFP.mcntFPcolBColor(3) = Color.LightPink
            .CntFP.mcntFPcolFColor(3) = Color.Red

            .CntFP.mcntFPintF_FUNC(5) = True
            .CntFP.mcntFPstrL_NAME(5) = "F5"
            .CntFP.mcntFPstrB_NAME(5) = "表示"
            .CntFP.mcntFPcolBColor(5) = gcolB表示
            .CntFP.mcntFPcolFColor(5) = gcolF表示

            .CntFP.mcntFPintF_FUNC(6) = True
            .CntFP.mcntFPstrL_NAME(6) = "F6"
            .CntFP.mcntFPstrB_NAME(6) = "即印字"
            .CntFP.mcntFPcolBColor(6) = gcolB即印字
            .CntFP.mcntFPcolFColor(6) = gcolF即印字

            .CntFP.mcntFPintF_FUNC(7) = True
            .CntFP.mcntFPstrL_NAME(7) = "F7"
            .CntFP.mcntFPstrB_NAME(7) = "ＰＤＦ"
            .CntFP.mcntFPcolBColor(7) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(7) = gcolFＰＤＦ

            .CntFP.mcntFPintF_FUNC(8) = True
            .CntFP.mcntFPstrL_NAME(8) = "F8"
            .CntFP.mcntFPstrB_NAME(8) = "ＣＳＶ"
            .CntFP.mcntFPcolBColor(8) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(8) = gcolFＣＳＶ

            .CntFP.mcntFPintF_FUNC(9) = False
            .CntFP.mcntFPstrL_NAME(9) = "F9"
            .CntFP.mcntFPstrB_NAME(9) = "再分析"
            .CntFP.mcntFPcolBColor(9) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(9) = gcolFＣＳＶ

            .CntFP.mcntFPintF_FUNC(12) = False
            .CntFP.mcntFPstrL_NAME(12) = "F12"
            .CntFP.mcntFPstrB_NAME(12) = "実行"
            .CntFP.mcntFPcolBColor(12) = Color.White
            .CntFP.mcntFPcolFColor(12) = Color.Black

            .CntFP.mcntFPintF_FUNC(13) = False
            ' Entries 13 and 17 carry the labels F1 and F5 with a trailing blank, which keeps them
            ' apart from entries 1 and 5.
            .CntFP.mcntFPstrL_NAME(13) = "F1 "
            .CntFP.mcntFPstrB_NAME(13) = "担当者"
            .CntFP.mcntFPcolBColor(13) = Color.LightGray
            .CntFP.mcntFPcolFColor(13) = Color.Black

            .CntFP.mcntFPintF_FUNC(17) = False
            .CntFP.mcntFPstrL_NAME(17) = "F5 "
            .CntFP.mcntFPstrB_NAME(17) = "設定"
            .CntFP.mcntFPcolBColor(17) = Color.LightGray
            .CntFP.mcntFPcolFColor(17) = Color.Black


            '-----< Fkey初期表示 >-----
            For intI = 1 To 24
                ' The enabled flags of all 24 entries are copied into the form's Fkey array before
                ' the panel is drawn in mode 1.
                .Fkey(intI) = .CntFP.mcntFPintF_FUNC(intI)
            Next intI
            Call .CntFP.cntsubFP_Disp(1)


            ' Cleared so that the first focus-loss event runs its checks.
            .mblnChk_Cancel = False

            .CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
            .CntHP.mcntHP_Disp()

            ' These overrides come after drawing. F3 and entries 13 and 17 become enabled although
            ' the panel marked them off, and F12 stays off. subFkey_Function applies the Fkey
            ' array.
            .Fkey(1) = True
            .Fkey(3) = True
            .Fkey(5) = True
            .Fkey(6) = True
            .Fkey(7) = True
            .Fkey(8) = True

            .Fkey(12) = False
            .Fkey(13) = True
            .Fkey(17) = True


            .subFkey_Function()

            'Commandコマンド処理
            subCommand_処理()

            '===== 初期表示項目設定 =====
            .gudtチェックボックス項目Data(1).mblnchkNm1_Chk = True '部署別
            ' Presets are made through the shared arrays. All three boxes of the first check group
            ' start ticked, so by default rows are built per dept, per shop and for all shops
            ' together.
            .gudtチェックボックス項目Data(1).mblnchkNm2_Chk = True '店舗別
            .gudtチェックボックス項目Data(1).mblnchkNm3_Chk = True '全店合計

            ' Option 1 of the first radio group and option 3 of the second are preselected. With
            ' the built-in definition, option 3 of the period group is the monthly range.
            .gudtラジオボックス項目Data(1).mblnchkNm1_Chk = True

            .gudtラジオボックス項目Data(2).mblnchkNm3_Chk = True
            .gblnSNAME_Home_get = True

            'データセット入力画面の表示
            .ShowDialog()

            ' ShowDialog returns once the entry form closes, as F1 does. Closing this form then
            ' ends Application.Run and fires FormClosed.
            Call Me.Close()

            '
        End With

    End Sub

    ''' <summary>
    ''' Uses the first command-line field. An empty field gives 0; otherwise Val reads the leading
    ''' digits, so "1" yields 1 and "x" yields 0. It depends on subXml_to_項目Data having filled
    ''' gudtCommandData during Load.
    ''' </summary>
    Private Sub subCommand_処理()
        If gudtCommandData(1).mstrConnand = "" Then
            gint処理タイプ = 0
        Else
            gint処理タイプ = Val(gudtCommandData(1).mstrConnand)
        End If
    End Sub


#Region "XML画面定義_Xml Read"
    '############################################################################
    '#　機能： XML画面定義_Xml Read関数
    '#
    '#　戻値： なし
    '#
    '#　備考
    '############################################################################
    Private Sub subXml_画面定義_Read()

        ' Full path: the application folder plus the relative definition name.
        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File    'フルパス
        If System.IO.File.Exists(mstrXml画面定義_File) Then 'Xml存在チェック
            'Xml存在する場合
            ''ファイルを開く
            Dim sr As New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)
            ''XMLファイルから読み込み、逆シリアル化する
            Try
                ' Parsing into the item arrays also happens inside this Try. A field that cannot
                ' be converted, or a line with too few commas, therefore lands in the Catch just
                ' like malformed XML.
                mXml画面定義 = CType(serializer.Deserialize(sr), XmlData)
                ''ファイルを閉じる
                sr.Close()

                subXml_to_項目Data()

            Catch ex As Exception
                ' Message 90 is shown in a box, and then the form is closed while still inside
                ' Load. Load sees IsDisposed and stops.
                If gobjCommDB.FncGET_MSG(90, 90) = True Then
                    MsgBox(gobjCommDB.mstrMsg_1)    'ＸＭＬファイルが異常です。"
                End If
                ' The Try may already have closed the reader. A second Close on a StreamReader
                ' does nothing.
                sr.Close()
                Call Me.Close()
            End Try

        Else
            'Xmlない場合
            Call subXML_NoFile()
            ' The built-in lines are written to disk and then parsed exactly like a file read, so
            ' the next start finds the file.
            Call subXml_to_項目Data()
        End If

    End Sub
#End Region

#Region "XML画面定義_XMLファイルなかった場合"
    '############################################################################
    '#　機能： XML画面定義_XMLファイルなかった場合Xml作成
    '#
    '#　戻値： なし
    '#
    '#　備考
    '############################################################################
    Private Sub subXML_NoFile()
        ' Every item line follows the column names in this line: 0 Dummy, 1 Name, 2 Flag, 3 Key, 4
        ' PosX, 5 PosY, 6 Index, 7 TabStop, 8 Home, 9 Order, 10 Note, 11 NoteContents, 12
        ' ToTxtFlag, 13 InitFrom, 14 InitTo, 15 NnsMaxByte, 16 CopyFlag, 17 Memo1, 18 Memo2. The
        ' trailing comma adds one empty element.
        mXml画面定義.Xml名称 = "Dummy,Name           ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"
        mXml画面定義.Xmlタイトル = "Dummy,           ,0001,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,払出大分類一覧表                                        ,                  ,"
        ' Slot 1 is shown with Flag 1 and a code range of 0 to 99999. sub集計明細_共通項目作成 reads its
        ' Flag to decide how the shop condition is built.
        mXml画面定義.Xml店舗 = "Dummy,払出部署*: 　　,0001,003,0220,0220,0004,0001,0003,00001,0000,部署                  ,000000001,0000000000000,0000000099999,0000000005,00000001,部署を設定してください。　０－９９９９９                   ,                  ,"
        mXml画面定義.Xml年月 = "Dummy,基準年月*:     ,0001,000,0220,0110,0001,0001,0900,00000,0002,年月                  ,000000001,0000000000000,0000000999999,0000000008,00000000,年月を設定してください。                                   ,                  ,"
        mXml画面定義.Xml日付 = "Dummy,基準日付*:     ,0001,001,0220,0140,0002,0001,0900,00000,0002,日付                  ,000000000,0000000000000,0000088888888,0000000010,00000000,基準日付を設定してください。                                   ,                  ,"
        ' Major category has Flag 1 and ToTxtFlag 1 with range 0 to 9999. Both From and To are
        ' used, and 0 to 9999 means no filter.
        mXml画面定義.Xml大分類 = "Dummy,大分類*:     ,0001,004,0220,0270,0005,0001,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
        ' Lines with Flag 0 stay hidden, and their ToTxtFlag is forced to 0 when parsed.
        mXml画面定義.Xml分類 = "Dummy,分類*:         ,0000,005,0220,0370,0000,0000,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml部門 = "Dummy,部門*: 　　 　 ,0000,006,0220,0420,0000,0000,0005,00001,0000,部門                  ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml仕入先 = "Dummy,仕入先*:     ,0000,007,0220,0270,0000,0000,0008,00001,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９               ,                  ,"
        mXml画面定義.Xmlメーカー = "Dummy,ブランド*: ,0000,008,0220,0260,0000,0000,0009,00001,0000,メーカー              ,000000001,0000000000000,0000999999999,0000000009,00000001,ブランドを設定してください。　０－９９９９９９９９９       ,                  ,"
        mXml画面定義.Xml商品 = "Dummy,商品*:         ,0000,010,0220,0260,0000,0000,0101,00001,0000,商品　　              ,000000001,0000000000000,9999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"
        mXml画面定義.Xml得意先 = "Dummy,得意先*:     ,0000,012,0220,0554,0000,0000,0022,00001,0000,得意先　              ,000000001,0000000000000,0000000999999,0000000005,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xml担当者 = "Dummy,担当者*:   　,0000,011,0220,0234,0000,0000,0014,00001,0000,担当者　　            ,000000001,0000000000000,0000000099999,0000000005,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xmlクラス = "Dummy,クラス*:   　,0000,009,0220,0498,0000,0000,0023,00001,0000,クラス　　            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml委託 = "Dummy,ランク設定 :   ,0000,019,0220,0480,0000,0000,0999,00001,0001,　　                  ,000000001,0000000000070,0000000000090,0000000002,00000000,ＡＢランクの累積構成比を設定してください。　             　　　,                  ,"
        mXml画面定義.Xmlレポート = "Dummy,対象在庫 : ,0000,015,0220,0400,0000,0000,0999,00001,0000,対象在庫　　          ,000000001,         -100,0000000099999,0000000005,00000000,対象在庫数を設定してください。　０－９９９９  　　       ,                  ,"
        mXml画面定義.Xmlレジ = "Dummy,レジ番号 :     ,0000,020,0220,0430,0000,0000,0999,00001,0000,レジ番号　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"
        ' Slot 16 keeps InitFrom and InitTo as text, because its upper bound is a run of letters
        ' rather than a number.
        mXml画面定義.Xml品番 = "Dummy,品番*: 　　　　,0000,021,0220,0436,0000,0000,0030,00001,0000,品番番号　            ,000000001,           ,zzzzzzzzzzzzzzz,0000000015,00000001,品番を設定してください。　　　　　　　　　　　　     　　  ,                  ,"
        ' Slot 17, labelled 払出店舗, is shown with range 0 to 99999. Its From and To boxes are the
        ' ones named カラー, and it becomes condition slot 37.
        mXml画面定義.Xmlカラー = "Dummy,払出店舗*: 　,0001,021,0220,0170,0003,0001,1331,00001,0000,店舗　　              ,000000001,0000000000000,0000000099999,0000000005,00000001,店舗を設定してください。　　　　　　　　　　　　     ,                  ,"
        mXml画面定義.Xmlサイズ = "Dummy,サイズ*: 　　,0000,021,0220,0486,0000,0000,1306,00001,0000,サイズ                ,000000001,0000000000000,0000000000099,0000000003,00000001,サイズ番号を設定してください。　　　　　　　　　　　　     ,                  ,"
        mXml画面定義.Xml季節 = "Dummy,シーズン*: 　　,0000,021,0220,0160,0000,0000,1303,00001,0000,シーズン              ,000000001,0000000000000,0000000000009,0000000001,00000001,シーズン番号を設定してください。　　　　　　　　　　　　   ,                  ,"
        mXml画面定義.Xml年月日 = "Dummy,  仕入期間*: ,0000,001,0220,0215,0000,0000,0900,00001,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,仕入対象期間を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日２ = "Dummy,売上期間*: ,0000,001,0220,0265,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,売上対象期間を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日３ = "Dummy,年月日３*: ,0000,001,0220,0486,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日４ = "Dummy,年月日４*: ,0000,001,0220,0536,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"

        ' Check-group layout: 0 Dummy, 1 group flag, 2 caption, and 3 to 6 for X, Y, width and
        ' height. Then come eight boxes of four fields each (flag, X, Y, label) in fields 7 to 38.
        ' Here the group is on, and only the first three boxes are enabled.
        mXml画面定義.Xmlチェック1 = "Dummy,1,プリント    ,220,520,600,062,1,100,024,部署別　,1,250,024,店舗別　,1,400,024,全店合計,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6            ,0,588,014,box7,0,588,014,box8,"
        mXml画面定義.Xmlチェック2 = "Dummy,0,０を印字する,220,500,590,050,1,152,024,数量０を印字する,0,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,0,588,014,box7,0,588,014,box8,"

        ' Radio lines share the check layout, and field 0, which starts with a full-width space,
        ' is never read. This first radio group has flag 0, so SubRBox_CBox_Set leaves its type at
        ' 0 unless the file changes it.
        mXml画面定義.Xmlラジオ1 = "　Dummy,0,レポート種別,220,450,600,062,1,100,024,分類別  ,1,250,024,大分類別,0,250,030,分類別  ,0,250,060,部門別  ,0,400,030,仕入先別,0,550,030,単品別(数量)    ,0,550,060,単品別(金額),0,040,205,粗利益額,"
        ' The period group is on with six options. Their order, 1 to 6, is the Select Case order
        ' in subDate_SET.
        mXml画面定義.Xmlラジオ2 = "　Dummy,1,期間指定    ,010,100,200,300,1,040,040,日  次  ,1,040,080,週      ,1,040,120,月  次  ,1,040,160,４半期  ,1,040,200,年  次  ,1,040,240,期間指定        ,0,588,014,box7,0,588,014,box8,"

        mXml画面定義.Xmlラジオ3 = "　Dummy,0,横軸項目    ,820,360,180,250,1,040,030,売上数  ,1,040,055,売上額  ,1,040,080,仕入数  ,1,040,105,仕入額  ,1,040,130,在庫数　,1,040,155,在庫額　        ,1,040,180,粗利益率,1,040,205,粗利益額,"


        ' Header lines are read from field 1 to field 30, so each needs at least 31 elements. Only
        ' line B feeds the CSV: 1 出店舗, 2 店舗名称, 3 出部署, 4 部署名称, 5 個数, 6 金額, 7 大分類計, 8 入店舗, 9 入部署.
        mXml画面定義.Xml帳票ヘッダーA = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーB = "Dummy,出店舗,店舗名称,出部署,部署名称,個数,金額,大分類計,入店舗,入部署,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーC = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーD = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"


        mXml画面定義.Xmlプリンター = ""
        ' Append False overwrites any file of the same name.
        Dim sw As New System.IO.StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        'XMLファイルに保存する
        serializer.Serialize(sw, mXml画面定義)
        'ファイルを閉じる
        sw.Close()

    End Sub
#End Region


    Private Sub subXml_to_項目Data()
        'Xmlレイアウト対応
        gudt項目Data(0).mintHome = 14 '暫定対応
        'Xmlレイアウト対応
        Dim strData() As String
        ' The call order fixes the index every other routine uses: slot 0 is the title, 1 the line
        ' stored as Xml店舗, 4 major category, 5 category, 6 department, 7 supplier, 16 part number
        ' and 17 the 払出店舗 line. The check groups, radio groups, header lines, printer name and
        ' command line follow.
        strData = Split(mXml画面定義.Xmlタイトル, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 0)

        strData = Split(mXml画面定義.Xml店舗, ",")   '店舗定義
        Call sub各項目定義変換処理(strData, 1)

        strData = Split(mXml画面定義.Xml年月, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 2)

        strData = Split(mXml画面定義.Xml日付, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 3)

        strData = Split(mXml画面定義.Xml大分類, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 4)

        strData = Split(mXml画面定義.Xml分類, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 5)

        strData = Split(mXml画面定義.Xml部門, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 6)

        strData = Split(mXml画面定義.Xml仕入先, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 7)

        strData = Split(mXml画面定義.Xmlメーカー, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 8)

        strData = Split(mXml画面定義.Xml商品, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 9)

        strData = Split(mXml画面定義.Xml得意先, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 10)

        strData = Split(mXml画面定義.Xml担当者, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 11)

        strData = Split(mXml画面定義.Xmlクラス, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 12)

        strData = Split(mXml画面定義.Xml委託, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 13)

        strData = Split(mXml画面定義.Xmlレポート, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 14)

        strData = Split(mXml画面定義.Xmlレジ, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 15)

        strData = Split(mXml画面定義.Xml品番, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 16)


        strData = Split(mXml画面定義.Xmlカラー, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 17)

        strData = Split(mXml画面定義.Xmlサイズ, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 18)


        strData = Split(mXml画面定義.Xml季節, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 19)

        strData = Split(mXml画面定義.Xml年月日, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 20)

        strData = Split(mXml画面定義.Xml年月日２, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 21)

        strData = Split(mXml画面定義.Xml年月日３, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 22)

        strData = Split(mXml画面定義.Xml年月日４, ",")   'タイトル行定義
        Call sub各項目定義変換処理(strData, 23)
        'チェックボックス
        strData = Split(mXml画面定義.Xmlチェック1, ",")
        Call subチェックボックス定義変換処理(strData, 1)

        strData = Split(mXml画面定義.Xmlチェック2, ",")
        Call subチェックボックス定義変換処理(strData, 2)
        'ラジオボックス
        strData = Split(mXml画面定義.Xmlラジオ1, ",")
        Call subラジオボックス定義変換処理(strData, 1)

        strData = Split(mXml画面定義.Xmlラジオ2, ",")
        Call subラジオボックス定義変換処理(strData, 2)

        strData = Split(mXml画面定義.Xmlラジオ3, ",")
        Call subラジオボックス定義変換処理(strData, 3)

        strData = Split(mXml画面定義.Xml帳票ヘッダーA, ",")   'タイトル行定義
        Call sub帳票ヘッダー項目定義変換処理(strData, 1)

        strData = Split(mXml画面定義.Xml帳票ヘッダーB, ",")   'タイトル行定義
        Call sub帳票ヘッダー項目定義変換処理(strData, 2)

        strData = Split(mXml画面定義.Xml帳票ヘッダーC, ",")   'タイトル行定義
        Call sub帳票ヘッダー項目定義変換処理(strData, 3)

        strData = Split(mXml画面定義.Xml帳票ヘッダーD, ",")   'タイトル行定義
        Call sub帳票ヘッダー項目定義変換処理(strData, 4)

        gstrPrinterNm = mXml画面定義.Xmlプリンター


        ' Command-line text is split on commas. With no arguments the split yields one empty
        ' field, which makes the processing type 0.
        strData = Split(mstrCommand, ",")   'タイトル行定義
        Call subＣｏｍｍａｎｄ項目定義変換処理(strData)

    End Sub

    ''' <summary>
    ''' Values convert implicitly from text. For flags "1" becomes True and "0" False, digit strings
    ''' become integers, and a non-numeric value throws. The line needs at least 39 elements.
    ''' </summary>
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intArray As Integer)
        gudtチェックボックス項目Data(intArray).mintFlag = strData(1)                         'Flag
        gudtチェックボックス項目Data(intArray).mstrGbxNm = strData(2)

        gudtチェックボックス項目Data(intArray).mintLocationX = strData(3)                   '
        gudtチェックボックス項目Data(intArray).mintLocationY = strData(4)                   '
        gudtチェックボックス項目Data(intArray).mintSizeWidth = strData(5)                   '
        gudtチェックボックス項目Data(intArray).mintSizeHeight = strData(6)                   '

        gudtチェックボックス項目Data(intArray).mblnchkNm1Flag = strData(7)                   '
        gudtチェックボックス項目Data(intArray).mintchkNm1_X = strData(8)                   'X軸
        gudtチェックボックス項目Data(intArray).mintchkNm1_Y = strData(9)                   'Y軸
        ' Labels are trimmed because the definition pads them to a fixed width.
        gudtチェックボックス項目Data(intArray).mstrchkNm1 = strData(10).Trim                  '表示名

        gudtチェックボックス項目Data(intArray).mblnchkNm2Flag = strData(11)                   '
        gudtチェックボックス項目Data(intArray).mintchkNm2_X = strData(12)                   'X軸
        gudtチェックボックス項目Data(intArray).mintchkNm2_Y = strData(13)                   'Y軸
        gudtチェックボックス項目Data(intArray).mstrchkNm2 = strData(14).Trim                  '表示名

        gudtチェックボックス項目Data(intArray).mblnchkNm3Flag = strData(15)                   '
        gudtチェックボックス項目Data(intArray).mintchkNm3_X = strData(16)                   'X軸
        gudtチェックボックス項目Data(intArray).mintchkNm3_Y = strData(17)                   'Y軸
        gudtチェックボックス項目Data(intArray).mstrchkNm3 = strData(18).Trim          '表示名

        gudtチェックボックス項目Data(intArray).mblnchkNm4Flag = strData(19)                   '
        gudtチェックボックス項目Data(intArray).mintchkNm4_X = strData(20)                   'X軸
        gudtチェックボックス項目Data(intArray).mintchkNm4_Y = strData(21)                   'Y軸
        gudtチェックボックス項目Data(intArray).mstrchkNm4 = strData(22).Trim           '表示名
        '
        gudtチェックボックス項目Data(intArray).mblnchkNm5Flag = strData(23)                   '
        gudtチェックボックス項目Data(intArray).mintchkNm5_X = strData(24)                   'X軸
        gudtチェックボックス項目Data(intArray).mintchkNm5_Y = strData(25)                   'Y軸
        gudtチェックボックス項目Data(intArray).mstrchkNm5 = strData(26).Trim           '表示名

        gudtチェックボックス項目Data(intArray).mblnchkNm6Flag = strData(27)                   '
        gudtチェックボックス項目Data(intArray).mintchkNm6_X = strData(28)                   'X軸
        gudtチェックボックス項目Data(intArray).mintchkNm6_Y = strData(29)                   'Y軸
        gudtチェックボックス項目Data(intArray).mstrchkNm6 = strData(30).Trim           '表示名
        '
        gudtチェックボックス項目Data(intArray).mblnchkNm7Flag = strData(31)                   '
        gudtチェックボックス項目Data(intArray).mintchkNm7_X = strData(32)                   'X軸
        gudtチェックボックス項目Data(intArray).mintchkNm7_Y = strData(33)                   'Y軸
        gudtチェックボックス項目Data(intArray).mstrchkNm7 = strData(34).Trim           '表示名

        gudtチェックボックス項目Data(intArray).mblnchkNm8Flag = strData(35)                   '
        gudtチェックボックス項目Data(intArray).mintchkNm8_X = strData(36)                   'X軸
        gudtチェックボックス項目Data(intArray).mintchkNm8_Y = strData(37)                   'Y軸
        gudtチェックボックス項目Data(intArray).mstrchkNm8 = strData(38).Trim           '表示名

    End Sub

    ''' <summary>
    ''' Uses the same field layout and the same structure type as the check groups.
    ''' </summary>
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intArray As Integer)
        gudtラジオボックス項目Data(intArray).mintFlag = strData(1)                         'Flag
        gudtラジオボックス項目Data(intArray).mstrGbxNm = strData(2)

        gudtラジオボックス項目Data(intArray).mintLocationX = strData(3)                   '
        gudtラジオボックス項目Data(intArray).mintLocationY = strData(4)                   '
        gudtラジオボックス項目Data(intArray).mintSizeWidth = strData(5)                   '
        gudtラジオボックス項目Data(intArray).mintSizeHeight = strData(6)                   '

        gudtラジオボックス項目Data(intArray).mblnchkNm1Flag = strData(7)                   '
        gudtラジオボックス項目Data(intArray).mintchkNm1_X = strData(8)                   'X軸
        gudtラジオボックス項目Data(intArray).mintchkNm1_Y = strData(9)                   'Y軸
        gudtラジオボックス項目Data(intArray).mstrchkNm1 = strData(10).Trim                  '表示名

        gudtラジオボックス項目Data(intArray).mblnchkNm2Flag = strData(11)                   '
        gudtラジオボックス項目Data(intArray).mintchkNm2_X = strData(12)                   'X軸
        gudtラジオボックス項目Data(intArray).mintchkNm2_Y = strData(13)                   'Y軸
        gudtラジオボックス項目Data(intArray).mstrchkNm2 = strData(14).Trim                  '表示名

        gudtラジオボックス項目Data(intArray).mblnchkNm3Flag = strData(15)                   '
        gudtラジオボックス項目Data(intArray).mintchkNm3_X = strData(16)                   'X軸
        gudtラジオボックス項目Data(intArray).mintchkNm3_Y = strData(17)                   'Y軸
        gudtラジオボックス項目Data(intArray).mstrchkNm3 = strData(18).Trim          '表示名

        gudtラジオボックス項目Data(intArray).mblnchkNm4Flag = strData(19)                   '
        gudtラジオボックス項目Data(intArray).mintchkNm4_X = strData(20)                   'X軸
        gudtラジオボックス項目Data(intArray).mintchkNm4_Y = strData(21)                   'Y軸
        gudtラジオボックス項目Data(intArray).mstrchkNm4 = strData(22).Trim           '表示名
        '
        gudtラジオボックス項目Data(intArray).mblnchkNm5Flag = strData(23)                   '
        gudtラジオボックス項目Data(intArray).mintchkNm5_X = strData(24)                   'X軸
        gudtラジオボックス項目Data(intArray).mintchkNm5_Y = strData(25)                   'Y軸
        gudtラジオボックス項目Data(intArray).mstrchkNm5 = strData(26).Trim           '表示名

        gudtラジオボックス項目Data(intArray).mblnchkNm6Flag = strData(27)                   '
        gudtラジオボックス項目Data(intArray).mintchkNm6_X = strData(28)                   'X軸
        gudtラジオボックス項目Data(intArray).mintchkNm6_Y = strData(29)                   'Y軸
        gudtラジオボックス項目Data(intArray).mstrchkNm6 = strData(30).Trim           '表示名
        '
        gudtラジオボックス項目Data(intArray).mblnchkNm7Flag = strData(31)                   '
        gudtラジオボックス項目Data(intArray).mintchkNm7_X = strData(32)                   'X軸
        gudtラジオボックス項目Data(intArray).mintchkNm7_Y = strData(33)                   'Y軸
        gudtラジオボックス項目Data(intArray).mstrchkNm7 = strData(34).Trim           '表示名

        gudtラジオボックス項目Data(intArray).mblnchkNm8Flag = strData(35)                   '
        gudtラジオボックス項目Data(intArray).mintchkNm8_X = strData(36)                   'X軸
        gudtラジオボックス項目Data(intArray).mintchkNm8_Y = strData(37)                   'Y軸
        gudtラジオボックス項目Data(intArray).mstrchkNm8 = strData(38).Trim           '表示名

    End Sub


    ''' <summary>
    ''' Copies fields 1 to 18 into one item slot. ToTxtFlag is kept only for Flag 1, so for any
    ''' other Flag, a range condition built from the item uses its From value as both ends.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intArray As Integer)
        gudt項目Data(intArray).mstrName = strData(1)                        'Name
        gudt項目Data(intArray).mintFlag = strData(2)                         'Flag

        gudt項目Data(intArray).mintKey = strData(3)                           'Key

        gudt項目Data(intArray).mintPosX = strData(4)                        'PosX
        gudt項目Data(intArray).mintPosY = strData(5)                        'PosY
        gudt項目Data(intArray).mintIndex = strData(6)                       'Index
        gudt項目Data(intArray).mintTabStop = strData(7)                      'tabstop
        '仮
        gudt項目Data(intArray).mintHome = strData(8)                         'Home

        gudt項目Data(intArray).mintOrder = strData(9)                        'Order
        gudt項目Data(intArray).mintNoteFlag = strData(10)                  'Note
        gudt項目Data(intArray).mstrNoteContents = strData(11)             'NoteContents Note( 9)
        If gudt項目Data(intArray).mintFlag = 1 Then
            gudt項目Data(intArray).mintToTxtFlag = strData(12)                'ToTxtFlag
        Else
            gudt項目Data(intArray).mintToTxtFlag = 0
        End If

        If intArray = 16 Then
            gudt項目Data(intArray).mstrInitFrom = strData(13)          'InitFrom
            gudt項目Data(intArray).mstrInitTo = strData(14).Trim                     'InitTo
        Else
            ' Numeric slots convert the zero-padded text, so 0000000099999 becomes 99999. Blank or
            ' lettered text here throws.
            gudt項目Data(intArray).mlngInitFrom = strData(13)          'InitFrom
            gudt項目Data(intArray).mlngInitTo = strData(14)                     'InitTo
        End If
        gudt項目Data(intArray).mintNnsMaxByte = strData(15)                 'Nns
        gudt項目Data(intArray).mintCopyFlag = strData(16)                   'CopF   コピーFlag
        gudt項目Data(intArray).mstrMemo1 = strData(17)                      'Memo1
        gudt項目Data(intArray).mstrMemo2 = strData(18)                      'Memo2  ""

    End Sub

    ''' <summary>
    ''' Only the first five fields are kept, in slots 1 to 5. Extra fields are ignored, and slots
    ''' beyond the field count keep their earlier values.
    ''' </summary>
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)

        For intI = 0 To UBound(strData)
            Select Case intI
                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)               'Conmmand
                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)               'Conmmand
                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)               'Conmmand
                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)               'Conmmand
                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)               'Conmmand
            End Select
        Next intI

    End Sub

    ''' <summary>
    ''' Fields 1 to 30 go to header names 1 to 30. Anything beyond field 30 is ignored.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intArray As Integer)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm1 = strData(1)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm2 = strData(2)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm3 = strData(3)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm4 = strData(4)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm5 = strData(5)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm6 = strData(6)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm7 = strData(7)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm8 = strData(8)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm9 = strData(9)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm10 = strData(10)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm11 = strData(11)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm12 = strData(12)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm13 = strData(13)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm14 = strData(14)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm15 = strData(15)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm16 = strData(16)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm17 = strData(17)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm18 = strData(18)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm19 = strData(19)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm20 = strData(20)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm21 = strData(21)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm22 = strData(22)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm23 = strData(23)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm24 = strData(24)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm25 = strData(25)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm26 = strData(26)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm27 = strData(27)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm28 = strData(28)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm29 = strData(29)
        gudt帳票ヘッダー項目Data(intArray).mstrHeaderNm30 = strData(30)


    End Sub
#Region "フォーム検索用"


    Public Sub gFrmプリント範囲_TxtIn(ByVal e As Integer)
        Select Case e
            Case 0


        End Select
    End Sub

    ''' <summary>
    ''' Raised when the entry form appears. The header title is redrawn and focus goes to the 払出店舗
    ''' From box.
    ''' </summary>
    Public Sub gFrmプリント範囲_ShownGo()
        With gFrmプリント範囲
            ''表題設定
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_Disp()



            .txtカラーFrom.Focus()
        End With
    End Sub

    Public Sub gFrmプリント範囲_Disp_New_Go()
        With gFrmプリント範囲

        End With
    End Sub

    Public Sub gFrmプリント範囲_TxtChg(ByVal e As Integer)
        With gFrmプリント範囲
            Select Case e
                Case 0
            End Select

        End With
    End Sub

    ''' <summary>
    ''' Returns at once when the shared entry form has already been released. Afterwards
    ''' mblnChk_Cancel is cleared, so a cancel request suppresses the checks of one focus-loss event
    ''' only.
    ''' </summary>
    Public Sub gFrmプリント範囲_Lost(ByVal e As Integer)
        If gFrmプリント範囲 Is Nothing Then Exit Sub

        With gFrmプリント範囲
            If .mblnChk_Cancel = False Then
                Select Case e
                    Case 0


                End Select
            End If

            .mblnChk_Cancel = False
        End With
    End Sub
    ''' <summary>
    ''' Whatever option is picked, focus returns to the 払出店舗 From box. The period-group handler
    ''' below does the same.
    ''' </summary>
    Public Sub gFrmプリント範囲_Rbn1Chg(ByVal e As Integer)
        With gFrmプリント範囲
            Select Case e
                Case 1

                Case 2

                Case 3

                Case 4

                Case 5

                Case 6

            End Select
            .txtカラーFrom.Focus()    '
        End With
    End Sub
    Public Sub gFrmプリント範囲_Rbn2Chg(ByVal e As Integer)
        With gFrmプリント範囲
            Select Case e
                Case 1

                Case 2

                Case 3

                Case 4

                Case 5

                Case 6

            End Select
            .txtカラーFrom.Focus()   '
        End With
    End Sub
    Public Sub gFrmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Select Case e
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5

        End Select
    End Sub
    Public Sub gFrmプリント範囲_Chk1Chg(ByVal e As Integer)
        ''No1仮
        Select Case e
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5

        End Select
    End Sub
    Public Sub gFrmプリント範囲_Chk2Chg(ByVal e As Integer)
        ''No1仮
        Select Case e
            Case 1

            Case 2

            Case 3

            Case 4

            Case 5

        End Select
    End Sub

    Public Sub gFrmプリント範囲_Got(ByVal e As Integer)
        ' The item index is stored before any work, so repeated focus events for the same item are
        ' ignored.
        If Not (mintBakGot_e = e) Then
            mintBakGot_e = e
            With gFrmプリント範囲
                Select Case e
                    Case Else
                End Select
            End With
        End If
    End Sub

#End Region

#Region "CSV書出処理"
    ''' <summary>
    ''' Drives CSV output. It shows message 26, sets the save dialog's title, folder, default name
    ''' and filter, and lets pfcCSV_Write_Main pick the file. Status 0 writes the heading, the
    ''' column titles and the rows. Status 1, 2 or any other value only shows message 21, 22 or 20.
    ''' </summary>
    Private Sub subＣＳＶ書出処理()
        Dim strFILE_NAME As String
        Dim intFILE_STATUS As Integer

        'ＣＳＶ書出期間設定
        With gobjCommDB

            If gobjCommDB.FncGET_MSG(26, 26) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'ＣＳＶ書込中です。 
            End If

            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し"
            ' With gintIniCSV_WRITE_Last 1, the dialog opens in the folder of the last successful
            ' write; otherwise it opens in the configured folder.
            If gintIniCSV_WRITE_Last = 1 Then
                gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
            Else
                gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
            End If

            ' The default name is the title without spaces, an underscore, the program id and
            ' .csv.
            gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".csv"
            gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
            gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"
            gobjCommDB.pfcCSV_Write_Main()

            strFILE_NAME = gobjCommDB.mstrCSV_Write_File_Name
            intFILE_STATUS = gobjCommDB.mintCSV_Write_Status

            If intFILE_STATUS = 0 Then
                If gobjCommDB.FncGET_MSG(26, 26) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'ＣＳＶ書込中です。 
                End If

                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                If fncCSV_Write_Head() = True Then
                    If fncCSV_Write_Item() = True Then

                        If gobjCommDB.FncGET_MSG(27, 27) = True Then
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'ＣＳＶ書込終了いたしました。 
                        End If

                        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                        ' The chosen folder is remembered only after every row has been written.
                        ' FormClosed saves it.
                        gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path

                    End If
                End If
            ElseIf intFILE_STATUS = 1 Then
                If gobjCommDB.FncGET_MSG(21, 21) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'データは０件です
                End If
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            ElseIf intFILE_STATUS = 2 Then
                If gobjCommDB.FncGET_MSG(22, 22) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'NO.22	ワークテーブル存在しません
                End If
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            Else
                If gobjCommDB.FncGET_MSG(20, 20) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'データはキャンセルされました
                End If
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

            End If

        End With

    End Sub

    ''' <summary>
    ''' Writes the first line, which is the title plus the program id in brackets and a CRLF, and
    ''' then the column titles. This first write passes False to pfcCSV_Write_Item, and every later
    ''' write passes True.
    ''' </summary>
    Private Function fncCSV_Write_Head() As Boolean
        Dim strWrite_Buffer As String = ""


        strWrite_Buffer = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(" & gstrPGMID & ")" & vbCrLf
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strWrite_Buffer) = True Then
            If fncCSV_Write_Title() = True Then
                fncCSV_Write_Head = True
            Else
                fncCSV_Write_Head = False
            End If
        Else
            'エラーが発生すればMSGを表示する
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    MsgBox(.mstrMsg_1)  'データはキャンセルされました
                End If
            End With
            fncCSV_Write_Head = False
        End If

    End Function

    ''' <summary>
    ''' Builds the column-title line from header line B (index 2). The fixed part, 出店舗, 店舗名称, 出部署,
    ''' 部署名称, 入店舗, 店舗名称, 入部署, 店舗名称, matches each data row's key and name order. Each category name
    ''' is then joined to 個数 and 金額, and 大分類計 follows with both. Two categories give 8 + 4 + 2 = 14
    ''' titles, each followed by a comma.
    ''' </summary>
    Private Function fncCSV_Write_Title() As Boolean
        Dim intI As Integer
        Dim intJ As Integer
        Dim strWrite_Buffer As String = ""

        intI = 2
        strWrite_Buffer = strWrite_Buffer & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm1 & ","
        strWrite_Buffer = strWrite_Buffer & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm2 & ","
        strWrite_Buffer = strWrite_Buffer & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm3 & ","
        strWrite_Buffer = strWrite_Buffer & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm4 & ","
        strWrite_Buffer = strWrite_Buffer & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm8 & ","
        strWrite_Buffer = strWrite_Buffer & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm2 & ","
        strWrite_Buffer = strWrite_Buffer & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm9 & ","
        strWrite_Buffer = strWrite_Buffer & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm2 & ","

        Dim rowSub As DataRow
        For intJ = 0 To gdtbSub.Rows.Count - 1
            rowSub = gdtbSub.Rows(intJ)
            strWrite_Buffer = strWrite_Buffer & CStr(rowSub("NAME")) & "_" & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm5 & ","    '出荷数
            strWrite_Buffer = strWrite_Buffer & CStr(rowSub("NAME")) & "_" & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm6 & ","    '        
        Next
        strWrite_Buffer = strWrite_Buffer & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm7 & "_" & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm5 & ","    '出荷数
        strWrite_Buffer = strWrite_Buffer & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm7 & "_" & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm6 & ","    '        

        'Call全行書込
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strWrite_Buffer) = True Then
            fncCSV_Write_Title = True
        Else
            'エラーが発生すればMSGを表示する
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    MsgBox(.mstrMsg_1)  'データはキャンセルされました
                End If
            End With
            fncCSV_Write_Title = False
        End If

    End Function


    ''' <summary>
    ''' Writes one line per row of the sorted gdtbMain, and the meter runs from 0 to the row count
    ''' minus one. Code 99999 in the out-shop or out-dept key marks a total row. Such a code is
    ''' written with the label 全店合計 or 店舗合計 instead of a looked-up name.
    ''' </summary>
    Private Function fncCSV_Write_Item() As Boolean
        Dim intRec_Cnt As Integer
        Dim intI As Integer 'ccornt.
        Dim intTenpo As Integer = 0
        Dim intBusyo As Integer = 0
        Dim intATenpo As Integer = 0
        Dim intABusyo As Integer = 0
        Dim intJ As Integer 'ループ用

        Dim rowMain As DataRow
        Dim strWrite_Buffer As String = ""

        fncCSV_Write_Item = True

        intRec_Cnt = gdtbMain.Rows.Count

        With gFrmプリント範囲
            .CntFP.mcntFPintPbar(0) = intRec_Cnt - 1    'データ（行）数

            .CntFP.mcntFPintPbar(1) = 0   'メ－タセット
            For intI = 0 To intRec_Cnt - 1
                .CntFP.mcntFPintPbar(1) = intI   'メ－タセット
                .CntFP.cntsubFP_Disp(6)       'メ－ター表示
                .CntFP.Refresh()        'データグリッド
                'データセット
                rowMain = gdtbMain.Rows(intI)
                intTenpo = rowMain("OUT_TENPO")
                intBusyo = rowMain("OUT_BUSYO")
                intATenpo = rowMain("IN_TENPO")
                intABusyo = rowMain("IN_BUSYO")

                strWrite_Buffer = ""
                strWrite_Buffer = strWrite_Buffer & Format(intTenpo, "#0") & ","
                If intTenpo = 99999 Then
                    strWrite_Buffer = strWrite_Buffer & "全店合計,"
                Else
                    ' Out-shop names come from fncColor_Nm_Get and dept names from
                    ' fncTenpo_Nm_Get, so a zero dept code prints 払出店舗.
                    strWrite_Buffer = strWrite_Buffer & fncColor_Nm_Get(intTenpo) & ","
                End If

                strWrite_Buffer = strWrite_Buffer & Format(intBusyo, "#0") & ","
                If intBusyo = 99999 Then
                    strWrite_Buffer = strWrite_Buffer & "店舗合計,"
                Else
                    strWrite_Buffer = strWrite_Buffer & fncTenpo_Nm_Get(intBusyo) & ","
                End If

                strWrite_Buffer = strWrite_Buffer & Format(intATenpo, "#0") & ","
                strWrite_Buffer = strWrite_Buffer & fncColor_Nm_Get(intATenpo) & ","
                strWrite_Buffer = strWrite_Buffer & Format(intABusyo, "#0") & ","
                strWrite_Buffer = strWrite_Buffer & fncTenpo_Nm_Get(intABusyo) & ","

                Dim strData As String
                ' Column pairs are read for NO 1 up to the number of categories, in the same order
                ' as the title line. gdtbMain has pairs 01 to 18, so this loop relies on gdtbSub
                ' holding at most 18 rows.
                For intJ = 1 To gdtbSub.Rows.Count
                    strData = "KOSU" & Format(intJ, "00")
                    ' Format #0 writes whole numbers without separators and rounds any fraction,
                    ' so 12.6 becomes 13.
                    strWrite_Buffer = strWrite_Buffer & Format(CDec(rowMain(strData)), "#0") & ","    '出荷数
                    strData = "DKEI" & Format(intJ, "00")
                    strWrite_Buffer = strWrite_Buffer & Format(CDec(rowMain(strData)), "#0") & ","    '        
                Next
                strWrite_Buffer = strWrite_Buffer & Format(CDec(rowMain("TKOSU")), "#0") & ","
                strWrite_Buffer = strWrite_Buffer & Format(CDec(rowMain("TDKEI")), "#0") & ","

                'Call全行書込
                If FncCSV_Write(strWrite_Buffer) = False Then
                    ' The first failed write stops the loop and returns False. Lines already
                    ' written stay in the file.
                    fncCSV_Write_Item = False
                    GoTo PExit
                End If
            Next intI

        End With

' Normal end; the result was set to True before the loop.
Exit Function
PExit:

    End Function

    ''' <summary>
    ''' Appends one line and reports a failure with message 20 in a box.
    ''' </summary>
    Private Function FncCSV_Write(ByVal strData As String) As Boolean

        'Call全行書込
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strData) = True Then
            FncCSV_Write = True
        Else
            'エラーが発生すればMSGを表示する
            With gobjCommDB
                If .FncGET_MSG(20, 20) = True Then
                    MsgBox(.mstrMsg_1)  'データはキャンセルされました
                End If
            End With
            FncCSV_Write = False
        End If

    End Function

#End Region

#Region "メインデータテーブル処理"
    ''' <summary>
    ''' Walks every output row of the aggregation form in the given order and folds each one into
    ''' gdtbMain. intType is passed down unchanged.
    ''' </summary>
    Private Sub subdtbData_To_dtbMain_Syori(ByVal intType As Integer)
        Dim intI As Integer
        Dim intMAX As Integer
        Dim rowWork As DataRow

        With gFrm集計明細
            intMAX = .gudtOutTable_1.Rows.Count
            For intI = 0 To intMAX - 1
                rowWork = .gudtOutTable_1.Rows(intI)
                subRowData_Syori(intType, rowWork)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Loads one source row with the out quantity and amount negated, so -4 becomes 4. It then adds
    ''' the row up to three times, and each pass overwrites key fields: per dept with the real keys,
    ''' per shop with out dept 99999, and for all shops with out shop and dept 99999. With all flags
    ''' set, out (3,12) to in (5,7) adds to (3,12,5,7), (3,99999,5,7) and (99999,99999,5,7).
    ''' </summary>
    Private Sub subRowData_Syori(ByVal intType As Integer, ByVal dROW As DataRow)
        Dim objKey(3) As Object
        Dim rowFind As DataRow

        gItemData.intTenpo = 0
        gItemData.intBusyo = 0
        gItemData.intATenpo = 0
        gItemData.intABusyo = 0
        gItemData.intDBnri = 0
        gItemData.decKosu = 0
        gItemData.decDkei = 0

        gItemData.intTenpo = dROW("GTENGYO")
        gItemData.intBusyo = dROW("GTENPO")
        gItemData.intATenpo = dROW("GATENGYO")
        gItemData.intABusyo = dROW("GATEN")
        gItemData.intDBnri = dROW("GDBNRI")
        gItemData.decKosu = CDec(dROW("IDO_O_KOSU")) * -1
        gItemData.decDkei = CDec(dROW("IDO_O_DKEI")) * -1


        If gblnBusyo = True Then    '部署別
            objKey(0) = gItemData.intTenpo
            objKey(1) = gItemData.intBusyo
            objKey(2) = gItemData.intATenpo
            objKey(3) = gItemData.intABusyo
            ' Find takes the key values in PrimaryKey column order: out shop, out dept, in shop,
            ' in dept.
            rowFind = gdtbMain.Rows.Find(objKey)
            If rowFind Is Nothing Then
                subMain_Insert(intType, dROW)
            Else
                subMain_Update(intType, rowFind, dROW)
            End If
        End If
        If gblnItemTenpo = True Then    '店別
            gItemData.intBusyo = 99999
            objKey(0) = gItemData.intTenpo
            objKey(1) = gItemData.intBusyo
            objKey(2) = gItemData.intATenpo
            objKey(3) = gItemData.intABusyo
            rowFind = gdtbMain.Rows.Find(objKey)
            If rowFind Is Nothing Then
                subMain_Insert(intType, dROW)
            Else
                subMain_Update(intType, rowFind, dROW)
            End If
        End If
        If gblnAllTenpo = True Then    '全店合計
            gItemData.intTenpo = 99999
            gItemData.intBusyo = 99999
            objKey(0) = gItemData.intTenpo
            objKey(1) = gItemData.intBusyo
            objKey(2) = gItemData.intATenpo
            objKey(3) = gItemData.intABusyo
            rowFind = gdtbMain.Rows.Find(objKey)
            If rowFind Is Nothing Then
                subMain_Insert(intType, dROW)
            Else
                subMain_Update(intType, rowFind, dROW)
            End If
        End If

    End Sub

    ''' <summary>
    ''' A new row starts with every amount at the column default of 0. Amounts are added before the
    ''' row enters the table. If the category is outside the numbered range, the row is still added,
    ''' with zero amounts.
    ''' </summary>
    Private Sub subMain_Insert(ByVal intType As Integer, ByVal dROW As DataRow)


        Dim rowMain As DataRow

        rowMain = gdtbMain.NewRow
        rowMain("OUT_TENPO") = gItemData.intTenpo
        rowMain("OUT_BUSYO") = gItemData.intBusyo
        rowMain("IN_TENPO") = gItemData.intATenpo
        rowMain("IN_BUSYO") = gItemData.intABusyo

        Call subMain_Update(intType, rowMain, dROW)
        gdtbMain.Rows.Add(rowMain)

    End Sub

    ''' <summary>
    ''' The major category code is looked up in gdtbSub. A code outside the entered range has no row
    ''' there and adds nothing, and this is how the range limits the totals.
    ''' </summary>
    Private Sub subMain_Update(ByVal intType As Integer, ByVal rowFind As DataRow, ByVal dROW As DataRow)
        Dim objKey(0) As Object
        Dim rowSub As DataRow

        objKey(0) = gItemData.intDBnri
        rowSub = gdtbSub.Rows.Find(objKey)
        If rowSub Is Nothing Then
        Else
            Call subMain_Update_sub(intType, rowFind, dROW, rowSub("NO"))
        End If
    End Sub

    ''' <summary>
    ''' NO picks the column pair: NO 2 with amount 1500 and quantity 3 adds 1500 to DKEI02 and 3 to
    ''' KOSU02. Any NO above 17 goes into pair 18. TDKEI and TKOSU receive every addition.
    ''' </summary>
    Private Sub subMain_Update_sub(ByVal intType As Integer, ByVal rowFind As DataRow, ByVal dROW As DataRow, ByVal intItem As Integer)
        Select Case intItem
            Case 1
                rowFind("DKEI01") = CDec(rowFind("DKEI01")) + gItemData.decDkei
                rowFind("KOSU01") = CDec(rowFind("KOSU01")) + gItemData.decKosu
            Case 2
                rowFind("DKEI02") = CDec(rowFind("DKEI02")) + gItemData.decDkei
                rowFind("KOSU02") = CDec(rowFind("KOSU02")) + gItemData.decKosu
            Case 3
                rowFind("DKEI03") = CDec(rowFind("DKEI03")) + gItemData.decDkei
                rowFind("KOSU03") = CDec(rowFind("KOSU03")) + gItemData.decKosu
            Case 4
                rowFind("DKEI04") = CDec(rowFind("DKEI04")) + gItemData.decDkei
                rowFind("KOSU04") = CDec(rowFind("KOSU04")) + gItemData.decKosu
            Case 5
                rowFind("DKEI05") = CDec(rowFind("DKEI05")) + gItemData.decDkei
                rowFind("KOSU05") = CDec(rowFind("KOSU05")) + gItemData.decKosu
            Case 6
                rowFind("DKEI06") = CDec(rowFind("DKEI06")) + gItemData.decDkei
                rowFind("KOSU06") = CDec(rowFind("KOSU06")) + gItemData.decKosu
            Case 7
                rowFind("DKEI07") = CDec(rowFind("DKEI07")) + gItemData.decDkei
                rowFind("KOSU07") = CDec(rowFind("KOSU07")) + gItemData.decKosu
            Case 8
                rowFind("DKEI08") = CDec(rowFind("DKEI08")) + gItemData.decDkei
                rowFind("KOSU08") = CDec(rowFind("KOSU08")) + gItemData.decKosu
            Case 9
                rowFind("DKEI09") = CDec(rowFind("DKEI09")) + gItemData.decDkei
                rowFind("KOSU09") = CDec(rowFind("KOSU09")) + gItemData.decKosu
            Case 10
                rowFind("DKEI10") = CDec(rowFind("DKEI10")) + gItemData.decDkei
                rowFind("KOSU10") = CDec(rowFind("KOSU10")) + gItemData.decKosu
            Case 11
                rowFind("DKEI11") = CDec(rowFind("DKEI11")) + gItemData.decDkei
                rowFind("KOSU11") = CDec(rowFind("KOSU11")) + gItemData.decKosu
            Case 12
                rowFind("DKEI12") = CDec(rowFind("DKEI12")) + gItemData.decDkei
                rowFind("KOSU12") = CDec(rowFind("KOSU12")) + gItemData.decKosu
            Case 13
                rowFind("DKEI13") = CDec(rowFind("DKEI13")) + gItemData.decDkei
                rowFind("KOSU13") = CDec(rowFind("KOSU13")) + gItemData.decKosu
            Case 14
                rowFind("DKEI14") = CDec(rowFind("DKEI14")) + gItemData.decDkei
                rowFind("KOSU14") = CDec(rowFind("KOSU14")) + gItemData.decKosu
            Case 15
                rowFind("DKEI15") = CDec(rowFind("DKEI15")) + gItemData.decDkei
                rowFind("KOSU15") = CDec(rowFind("KOSU15")) + gItemData.decKosu
            Case 16
                rowFind("DKEI16") = CDec(rowFind("DKEI16")) + gItemData.decDkei
                rowFind("KOSU16") = CDec(rowFind("KOSU16")) + gItemData.decKosu
            Case 17
                rowFind("DKEI17") = CDec(rowFind("DKEI17")) + gItemData.decDkei
                rowFind("KOSU17") = CDec(rowFind("KOSU17")) + gItemData.decKosu
            Case Else
                rowFind("DKEI18") = CDec(rowFind("DKEI18")) + gItemData.decDkei
                rowFind("KOSU18") = CDec(rowFind("KOSU18")) + gItemData.decKosu
        End Select
        rowFind("TDKEI") = CDec(rowFind("TDKEI")) + gItemData.decDkei
        rowFind("TKOSU") = CDec(rowFind("TKOSU")) + gItemData.decKosu
    End Sub

    ''' <summary>
    ''' The four integer key columns form the primary key that Find uses. Every amount column
    ''' defaults to 0, so CDec never meets DBNull on new rows.
    ''' </summary>
    Private Sub subMainDataTable_Set()

        gdtbMain.Clear()
        Dim colKey(3) As DataColumn
        colKey(0) = gdtbMain.Columns.Add("OUT_TENPO", GetType(Integer)) : gdtbMain.Columns("OUT_TENPO").DefaultValue = 0
        colKey(1) = gdtbMain.Columns.Add("OUT_BUSYO", GetType(Integer)) : gdtbMain.Columns("OUT_BUSYO").DefaultValue = 0
        colKey(2) = gdtbMain.Columns.Add("IN_TENPO", GetType(Integer)) : gdtbMain.Columns("IN_TENPO").DefaultValue = 0
        colKey(3) = gdtbMain.Columns.Add("IN_BUSYO", GetType(Integer)) : gdtbMain.Columns("IN_BUSYO").DefaultValue = 0
        gdtbMain.PrimaryKey = colKey

        gdtbMain.Columns.Add("DKEI01", GetType(Decimal)) : gdtbMain.Columns("DKEI01").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI02", GetType(Decimal)) : gdtbMain.Columns("DKEI02").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI03", GetType(Decimal)) : gdtbMain.Columns("DKEI03").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI04", GetType(Decimal)) : gdtbMain.Columns("DKEI04").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI05", GetType(Decimal)) : gdtbMain.Columns("DKEI05").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI06", GetType(Decimal)) : gdtbMain.Columns("DKEI06").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI07", GetType(Decimal)) : gdtbMain.Columns("DKEI07").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI08", GetType(Decimal)) : gdtbMain.Columns("DKEI08").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI09", GetType(Decimal)) : gdtbMain.Columns("DKEI09").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI10", GetType(Decimal)) : gdtbMain.Columns("DKEI10").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI11", GetType(Decimal)) : gdtbMain.Columns("DKEI11").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI12", GetType(Decimal)) : gdtbMain.Columns("DKEI12").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI13", GetType(Decimal)) : gdtbMain.Columns("DKEI13").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI14", GetType(Decimal)) : gdtbMain.Columns("DKEI14").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI15", GetType(Decimal)) : gdtbMain.Columns("DKEI15").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI16", GetType(Decimal)) : gdtbMain.Columns("DKEI16").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI17", GetType(Decimal)) : gdtbMain.Columns("DKEI17").DefaultValue = 0
        gdtbMain.Columns.Add("DKEI18", GetType(Decimal)) : gdtbMain.Columns("DKEI18").DefaultValue = 0

        gdtbMain.Columns.Add("KOSU01", GetType(Decimal)) : gdtbMain.Columns("KOSU01").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU02", GetType(Decimal)) : gdtbMain.Columns("KOSU02").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU03", GetType(Decimal)) : gdtbMain.Columns("KOSU03").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU04", GetType(Decimal)) : gdtbMain.Columns("KOSU04").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU05", GetType(Decimal)) : gdtbMain.Columns("KOSU05").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU06", GetType(Decimal)) : gdtbMain.Columns("KOSU06").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU07", GetType(Decimal)) : gdtbMain.Columns("KOSU07").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU08", GetType(Decimal)) : gdtbMain.Columns("KOSU08").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU09", GetType(Decimal)) : gdtbMain.Columns("KOSU09").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU10", GetType(Decimal)) : gdtbMain.Columns("KOSU10").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU11", GetType(Decimal)) : gdtbMain.Columns("KOSU11").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU12", GetType(Decimal)) : gdtbMain.Columns("KOSU12").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU13", GetType(Decimal)) : gdtbMain.Columns("KOSU13").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU14", GetType(Decimal)) : gdtbMain.Columns("KOSU14").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU15", GetType(Decimal)) : gdtbMain.Columns("KOSU15").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU16", GetType(Decimal)) : gdtbMain.Columns("KOSU16").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU17", GetType(Decimal)) : gdtbMain.Columns("KOSU17").DefaultValue = 0
        gdtbMain.Columns.Add("KOSU18", GetType(Decimal)) : gdtbMain.Columns("KOSU18").DefaultValue = 0

        gdtbMain.Columns.Add("TDKEI", GetType(Decimal)) : gdtbMain.Columns("TDKEI").DefaultValue = 0
        gdtbMain.Columns.Add("TKOSU", GetType(Decimal)) : gdtbMain.Columns("TKOSU").DefaultValue = 0
    End Sub


#End Region

#Region "サブデータテーブル処理"
    ''' <summary>
    ''' CD is the key that Find uses with a major category code. NO is the 1-based column pair
    ''' number.
    ''' </summary>
    Private Sub subsubDataTable_Set()
        gdtbSub.Clear()
        Dim colKey(0) As DataColumn
        colKey(0) = gdtbSub.Columns.Add("CD", GetType(Integer)) : gdtbSub.Columns("CD").DefaultValue = 0
        gdtbSub.PrimaryKey = colKey

        gdtbSub.Columns.Add("NAME", GetType(String)) : gdtbSub.Columns("NAME").DefaultValue = ""
        gdtbSub.Columns.Add("NO", GetType(Integer)) : gdtbSub.Columns("NO").DefaultValue = 0  'dbnri
    End Sub

#End Region

#Region "その他名マスタ"
    ''' <summary>
    ''' Schema for other-name rows keyed by SUB. The table is filled during each fetch with main key
    ''' 51.
    ''' </summary>
    Private Sub subSNAMEDataTable_Set()
        gdtbSNAME.Clear()
        Dim colKey(0) As DataColumn
        colKey(0) = gdtbSNAME.Columns.Add("SUB", GetType(Long)) : gdtbSNAME.Columns("SUB").DefaultValue = 0
        gdtbSNAME.PrimaryKey = colKey
        gdtbSNAME.Columns.Add("NM", GetType(String)) : gdtbSNAME.Columns("NM").DefaultValue = ""
        gdtbSNAME.Columns.Add("NM2", GetType(String)) : gdtbSNAME.Columns("NM2").DefaultValue = ""
        gdtbSNAME.Columns.Add("VALUE1", GetType(Long)) : gdtbSNAME.Columns("VALUE1").DefaultValue = 0
        gdtbSNAME.Columns.Add("VALUE2", GetType(Long)) : gdtbSNAME.Columns("VALUE2").DefaultValue = 0
    End Sub
#End Region

#Region "商品ヘッダー処理"
    ''' <summary>
    ''' Keyed by shop and JAN code; only the schema is set here.
    ''' </summary>
    Private Sub subSyohnDataTable_Set()
        gdtbSyohn_H.Clear()
        Dim colKey(1) As DataColumn
        colKey(0) = gdtbSyohn_H.Columns.Add("TENPO", GetType(Integer)) : gdtbSyohn_H.Columns("TENPO").DefaultValue = 0
        colKey(1) = gdtbSyohn_H.Columns.Add("JAN", GetType(Long)) : gdtbSyohn_H.Columns("JAN").DefaultValue = 0
        gdtbSyohn_H.PrimaryKey = colKey
        gdtbSyohn_H.Columns.Add("NAME", GetType(String)) : gdtbSyohn_H.Columns("NAME").DefaultValue = ""
        gdtbSyohn_H.Columns.Add("UKIN", GetType(Decimal)) : gdtbSyohn_H.Columns("UKIN").DefaultValue = 0
        gdtbSyohn_H.Columns.Add("DKIN", GetType(Decimal)) : gdtbSyohn_H.Columns("DKIN").DefaultValue = 0
    End Sub
#End Region

    ''' <summary>
    ''' Handles function keys from the entry form by key number. The meter and message line are
    ''' reset first. Keys 5, 6, 7 and 8 check the inputs and fetch data before output, 17 opens the
    ''' settings form, and 1 ends the run.
    ''' </summary>
    Private Sub gFrmプリント範囲_Out(ByVal e As Integer)
        Dim iRet As Integer
        Dim frmRpt As New mFrmRptPrint
        Dim frmSAI As FrmYD6021_設定

        With gFrmプリント範囲

            .CntFP.mcntFPintPbar(0) = 20       'データ（行）数
            .CntFP.mcntFPintPbar(1) = 0   'メ－タセット
            .CntFP.cntsubFP_Disp(6)       'メ－ター表示

            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5)

            Select Case e
                Case 17     '設定 
                    ' The settings form is modal. After it closes, the function keys are redrawn.
                    frmSAI = New FrmYD6021_設定

                    frmSAI.ShowDialog()

                    frmSAI = Nothing
                    .CntFP.cntsubFP_Disp(1)
                Case 1      'F1終了

                    ' The staff code is copied back from the entry form so that FormClosed saves
                    ' it.
                    glngIni担当者 = .glngIni担当者
                    ' Closing the entry form ends its ShowDialog; Shown then closes this form (Mono loses
                    ' the end of the program when this form is closed inside that dialog).
                    .Close()

                Case 5      'F5表示        
                    If fnc実行条件チェック() = True Then
                        If Fncデータ取得実行() = True Then
                            ' 1 selects preview in the report form.
                            gintPrintType = 1
                            '印刷処理
                            frmRpt.ShowDialog()
                            frmRpt.Dispose()
                            frmRpt = Nothing
                        End If
                    End If
                Case 6      'F6即印字
                    If fnc実行条件チェック() = True Then
                        If Fncデータ取得実行() = True Then
                            ' 2 sends the report straight to print, with messages 24 and 25 before
                            ' and after.
                            gintPrintType = 2

                            If gobjCommDB.FncGET_MSG(24, 24) = True Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'NO.24	プリント中です
                            End If
                            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                            gFrmプリント範囲.CntFP.Refresh()

                            frmRpt.ShowDialog()
                            frmRpt.Dispose()
                            frmRpt = Nothing

                            If gobjCommDB.FncGET_MSG(25, 25) = True Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'NO.25	印刷終了
                            End If
                            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

                        End If
                    End If
                Case 7      'F7ＰＤＦ
                    If fnc実行条件チェック() = True Then
                        If Fncデータ取得実行() = True Then
                            If gobjCommDB.FncGET_MSG(28, 28) = True Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'NO.28	ＰＤＦ書込中
                            End If
                            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

                            ' The PDF save dialog runs first. The report form is shown with type 3
                            ' only when a file was chosen (status 0).
                            iRet = subPDFFile_Out()
                            If iRet = 0 Then
                                gintPrintType = 3
                                frmRpt.ShowDialog()
                                frmRpt.Dispose()
                                frmRpt = Nothing
                            End If
                        Else
                            With gobjCommDB
                                ' When the fetch fails, the message line is cleared.
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = ""
                            End With
                            .CntFP.cntsubFP_Disp(5)
                        End If
                    End If

                Case 8      'F8ＣＳＶ書出し
                    If fnc実行条件チェック() = True Then
                        If Fncデータ取得実行() = True Then
                            Call subＣＳＶ書出処理()
                        End If
                    End If
                Case Else
            End Select

        End With

        e = 0     '使用後0クリア .キーコード0クリア

    End Sub

    ''' <summary>
    ''' Returns False with message 17 when the entry form reports an input error. It refreshes the
    ''' radio and check globals. For report types 3 to 7, at least one of the first three boxes must
    ''' be ticked. With the built-in definition, the report-type group is off and its type is 0, so
    ''' this second test does not apply.
    ''' </summary>
    Private Function fnc実行条件チェック() As Boolean
        Dim blnFlag As Boolean

        blnFlag = True

        With gFrmプリント範囲

            If .mblnERR_On = True Then
                If gobjCommDB.FncGET_MSG(17, 17) = True Then
                    gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'NO.17	データはキャンセルされました
                End If
                .CntFP.cntsubFP_Disp(5)
                blnFlag = False
                GoTo PExit
            End If
            Call SubRBox_CBox_Set()

            Select Case gintRbn1_Type
                Case 3, 4, 5, 6, 7
                    If .chk1_1.Checked = False And .chk1_2.Checked = False And .chk1_3.Checked = False Then
                        If gobjCommDB.FncGET_MSG(17, 17) = True Then
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'NO.17	データはキャンセルされました
                        End If
                        .CntFP.cntsubFP_Disp(5)
                        blnFlag = False
                        GoTo PExit
                    End If
            End Select
        End With

PExit:
        Return blnFlag
    End Function

    ''' <summary>
    ''' Fills the aggregation form's condition slots from the entry boxes: 3 shop, 4 major category,
    ''' 5 category, 6 department, 7 supplier and 37 the 払出店舗 line. A slot is set only when its item
    ''' is shown and the range is narrower than the full span. The text boxes must hold numeric
    ''' text, since CLng throws otherwise.
    ''' </summary>
    Private Sub sub集計明細_共通項目作成()
        With gFrm集計明細
            '部署
            If gudt項目Data(1).mintFlag <> 0 Then
                ' At head office (99999), Flag 10 or 11 takes the selected shop list. Otherwise 0
                ' to 99999 or wider means no condition, and 10 to 20 filters codes 10 to 20. Any
                ' other processing shop is fixed to its own code.
                If gintIni処理店舗 = 99999 Then     '処理店舗が本部の場合
                    If gudt項目Data(1).mintFlag = 10 Or gudt項目Data(1).mintFlag = 11 Then
                        Call sub店舗_範囲_To_集計()
                    Else
                        If CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999 Then
                            .gPara基本(3).blnWhereFlag = False
                        Else
                            .gPara基本(3).blnWhereFlag = True
                            .gPara基本(3).lngFrom = CLng(gFrmプリント範囲.txt店舗From.Text)
                            .gPara基本(3).lngTo = CLng(gFrmプリント範囲.txt店舗To.Text)
                        End If
                    End If
                Else
                    .gPara基本(3).blnWhereFlag = True
                    .gPara基本(3).lngFrom = gintIni処理店舗
                    .gPara基本(3).lngTo = gintIni処理店舗
                End If
            End If
            '大分類
            If gudt項目Data(4).mintFlag = 1 Then
                ' A filter is set only when From is above 0 or To is below 9999. With ToTxtFlag 1,
                ' From 5 and To 9999 give 5 to 9999; otherwise only code 5 is selected.
                If CLng(gFrmプリント範囲.txt大分類From.Text) <> 0 Or CLng(gFrmプリント範囲.txt大分類To.Text) < 9999 Then
                    .gPara基本(4).blnWhereFlag = True
                    If gudt項目Data(4).mintToTxtFlag = 1 Then
                        .gPara基本(4).lngFrom = CLng(gFrmプリント範囲.txt大分類From.Text)  '
                        .gPara基本(4).lngTo = CLng(gFrmプリント範囲.txt大分類To.Text)
                    Else
                        .gPara基本(4).lngFrom = CLng(gFrmプリント範囲.txt大分類From.Text)
                        .gPara基本(4).lngTo = CLng(gFrmプリント範囲.txt大分類From.Text)
                    End If
                End If
            End If
            '分類
            If gudt項目Data(5).mintFlag = 1 Then
                If CLng(gFrmプリント範囲.txt分類From.Text) <> 0 Or CLng(gFrmプリント範囲.txt分類To.Text) < 9999 Then
                    .gPara基本(5).blnWhereFlag = True
                    If gudt項目Data(5).mintToTxtFlag = 1 Then
                        .gPara基本(5).lngFrom = CLng(gFrmプリント範囲.txt分類From.Text)
                        .gPara基本(5).lngTo = CLng(gFrmプリント範囲.txt分類To.Text)
                    Else
                        .gPara基本(5).lngFrom = CLng(gFrmプリント範囲.txt分類From.Text)
                        .gPara基本(5).lngTo = CLng(gFrmプリント範囲.txt分類From.Text)
                    End If
                End If
            End If
            '部門
            If gudt項目Data(6).mintFlag <> 0 Then
                ' Flags 10 and 11 use the department selection list instead of the boxes.
                If gudt項目Data(6).mintFlag = 10 Or gudt項目Data(6).mintFlag = 11 Then
                    Call sub部門_範囲_To_集計()
                Else
                    If CLng(gFrmプリント範囲.txt部門From.Text) <> 0 Or CLng(gFrmプリント範囲.txt部門To.Text) < 9999 Then
                        .gPara基本(6).blnWhereFlag = True
                        If gudt項目Data(6).mintToTxtFlag = 1 Then
                            .gPara基本(6).lngFrom = CLng(gFrmプリント範囲.txt部門From.Text)  '
                            .gPara基本(6).lngTo = CLng(gFrmプリント範囲.txt部門To.Text)
                        Else
                            .gPara基本(6).lngFrom = CLng(gFrmプリント範囲.txt部門From.Text)
                            .gPara基本(6).lngTo = CLng(gFrmプリント範囲.txt部門From.Text)
                        End If
                    End If
                End If
            End If
            '仕入先
            If gudt項目Data(7).mintFlag <> 0 Then
                If gudt項目Data(7).mintFlag = 10 Or gudt項目Data(7).mintFlag = 11 Then
                    Call sub仕入先_範囲_To_集計()
                Else
                    If CLng(gFrmプリント範囲.txt仕入先From.Text) <> 0 Or CLng(gFrmプリント範囲.txt仕入先To.Text) < 999999 Then
                        .gPara基本(7).blnWhereFlag = True
                        If gudt項目Data(7).mintToTxtFlag = 1 Then
                            .gPara基本(7).lngFrom = CLng(gFrmプリント範囲.txt仕入先From.Text)  '
                            .gPara基本(7).lngTo = CLng(gFrmプリント範囲.txt仕入先To.Text)
                        Else
                            .gPara基本(7).lngFrom = CLng(gFrmプリント範囲.txt仕入先From.Text)
                            .gPara基本(7).lngTo = CLng(gFrmプリント範囲.txt仕入先From.Text)
                        End If
                    End If
                End If
            End If

            'カラーコード
            If gudt項目Data(17).mintFlag = 1 Then
                ' The 払出店舗 line maps to condition slot 37, with a full span of 0 to 99999.
                If CLng(gFrmプリント範囲.txtカラーFrom.Text) <> 0 Or CLng(gFrmプリント範囲.txtカラーTo.Text) < 99999 Then
                    .gPara基本(37).blnWhereFlag = True
                    If gudt項目Data(17).mintToTxtFlag = 1 Then
                        .gPara基本(37).lngFrom = CLng(gFrmプリント範囲.txtカラーFrom.Text)  '
                        .gPara基本(37).lngTo = CLng(gFrmプリント範囲.txtカラーTo.Text)
                    Else
                        .gPara基本(37).lngFrom = CLng(gFrmプリント範囲.txtカラーFrom.Text)
                        .gPara基本(37).lngTo = CLng(gFrmプリント範囲.txtカラーFrom.Text)
                    End If
                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Copies the shops ticked in the entry form's shop selection into the aggregation form's list
    ''' and turns on slot 3. The list grows by one for each hit, so ticks at positions 0 and 2 give
    ''' two codes and a count of 2. With nothing ticked, the list is empty but the condition stays
    ''' on.
    ''' </summary>
    Private Sub sub店舗_範囲_To_集計()
        Dim i As Integer, intMax As Integer
        Dim idx As Integer

        intMax = gFrmプリント範囲.gFrm店舗選択.mintTenpo_Max

        With gFrm集計明細
            idx = -1
            .gPara基本(3).blnWhereFlag = True
            ReDim .mudtTENPO_SET(-1)
            .mintTENPO_Free_MAX = 0
            .mblnTenpoFree = True

            For i = 0 To intMax - 1
                If gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(i).blnTSEL = True Then
                    idx = idx + 1
                    .mintTENPO_Free_MAX = idx + 1
                    ReDim Preserve .mudtTENPO_SET(idx)
                    .mudtTENPO_SET(idx) = gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(i).intCd    '次のコード
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same pattern for departments, condition slot 6.
    ''' </summary>
    Private Sub sub部門_範囲_To_集計()
        Dim i As Integer, intMax As Integer
        Dim idx As Integer

        intMax = gFrmプリント範囲.gFrm部門選択.mintBumon_Max

        With gFrm集計明細
            idx = -1
            .gPara基本(6).blnWhereFlag = True
            ReDim .mudtBUMON_SET(-1)
            .mintBUMON_Free_MAX = 0
            .mblnBumonFree = True

            For i = 0 To intMax - 1
                If gFrmプリント範囲.gFrm部門選択.mudtBUMON_SET(i).blnBSEL = True Then
                    idx = idx + 1
                    .mintBUMON_Free_MAX = idx + 1
                    ReDim Preserve .mudtBUMON_SET(idx)
                    .mudtBUMON_SET(idx) = gFrmプリント範囲.gFrm部門選択.mudtBUMON_SET(i).intCd    '次のコード
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same pattern for suppliers, condition slot 7.
    ''' </summary>
    Private Sub sub仕入先_範囲_To_集計()
        Dim i As Integer, intMax As Integer
        Dim idx As Integer

        intMax = gFrmプリント範囲.gFrm仕入選択.mintSiire_Max

        With gFrm集計明細
            idx = -1
            .gPara基本(7).blnWhereFlag = True
            ReDim .mudtSIIRE_SET(-1)
            .mintSIIRE_Free_MAX = 0
            .mblnSiireFree = True

            For i = 0 To intMax - 1
                If gFrmプリント範囲.gFrm仕入選択.mudtSiire_SET(i).blnSEL = True Then
                    idx = idx + 1
                    .mintSIIRE_Free_MAX = idx + 1
                    ReDim Preserve .mudtSIIRE_SET(idx)
                    .mudtSIIRE_SET(idx) = gFrmプリント範囲.gFrm仕入選択.mudtSiire_SET(i).intCd    '次のコード
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same pattern for makers, condition slot 8.
    ''' </summary>
    Private Sub subメーカー_範囲_To_集計()
        Dim i As Integer, intMax As Integer
        Dim idx As Integer

        intMax = gFrmプリント範囲.gFrmメーカー選択.mintmaker_Max

        With gFrm集計明細
            idx = -1
            .gPara基本(8).blnWhereFlag = True
            ReDim .mudtMAKER_SET(-1)
            .mintMAKER_Free_MAX = 0
            .mblnMakerFree = True

            For i = 0 To intMax - 1
                If gFrmプリント範囲.gFrmメーカー選択.mudtmaker_SET(i).blnSEL = True Then
                    idx = idx + 1
                    .mintMAKER_Free_MAX = idx + 1
                    ReDim Preserve .mudtMAKER_SET(idx)
                    .mudtMAKER_SET(idx) = gFrmプリント範囲.gFrmメーカー選択.mudtmaker_SET(i).intCd    '次のコード
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same pattern for seasons, condition slot 29.
    ''' </summary>
    Private Sub sub季節_範囲_To_集計()
        Dim i As Integer, intMax As Integer
        Dim idx As Integer

        intMax = gFrmプリント範囲.gFrm季節選択.mintKisetu_Max

        With gFrm集計明細
            idx = -1
            .gPara基本(29).blnWhereFlag = True
            ReDim .mudtKISETU_SET(-1)
            .mintKISETU_Free_MAX = 0
            .mblnKisetuFree = True

            For i = 0 To intMax - 1
                If gFrmプリント範囲.gFrm季節選択.mudtKISETU_SET(i).blnSEL = True Then
                    idx = idx + 1
                    .mintKISETU_Free_MAX = idx + 1
                    ReDim Preserve .mudtKISETU_SET(idx)
                    .mudtKISETU_SET(idx) = gFrmプリント範囲.gFrm季節選択.mudtKISETU_SET(i).intCd    '次のコード
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Uses the common save dialog with the PDF folder, the default name title_id.PDF and a PDF
    ''' filter, then shows the message for the resulting status. It returns that status; 0 means a
    ''' file was chosen.
    ''' </summary>
    Private Function subPDFFile_Out() As Integer
        Dim strFILE_NAME As String
        Dim intFILE_STATUS As Integer

        'ＰＤＦ書出期間設定
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH

        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"
        gobjCommDB.pfcCSV_Write_Main()

        strFILE_NAME = gobjCommDB.mstrCSV_Write_File_Name
        intFILE_STATUS = gobjCommDB.mintCSV_Write_Status

        If intFILE_STATUS = 0 Then
            If gobjCommDB.FncGET_MSG(29, 29) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'NO.29	ＰＤＦ書込終了です
            End If
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        ElseIf intFILE_STATUS = 1 Then
            If gobjCommDB.FncGET_MSG(21, 21) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'データは０件です
            End If
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        ElseIf intFILE_STATUS = 2 Then
            If gobjCommDB.FncGET_MSG(22, 22) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'NO.22	ワークテーブル存在しません
            End If
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)

        Else
            If gobjCommDB.FncGET_MSG(20, 20) = True Then
                gFrmプリント範囲.CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1  'データはキャンセルされました
            End If
            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
        End If

        subPDFFile_Out = intFILE_STATUS

    End Function


    ''' <summary>
    ''' Prepares and runs one fetch. It reads the choices, sets the three total switches and the
    ''' period, and loads other-name entries for main key 51. It then numbers the categories in
    ''' range, fetches and folds the data, and sorts the result. The meter advances from 1 to 5
    ''' across these steps. It returns False when the run is cancelled or yields no rows.
    ''' </summary>
    Private Function Fncデータ取得実行() As Boolean
        Dim strSQL As String = ""
        Dim dt As DataTable
        Dim intI As Integer 'ccornt.
        Dim intCnt As Integer

        Dim rowDbnri As DataRow
        Dim rowSub As DataRow

        Dim strSort As String = " OUT_TENPO , OUT_BUSYO , IN_TENPO , IN_BUSYO "
        Dim dv As DataView
        Dim drv As DataRowView

        Dim blnFLG As Boolean = True

        Dim intKEY1_From As Integer
        Dim intKEY1_To As Integer

        With gFrmプリント範囲
            '帳票プリント範囲
            .CntFP.mcntFPintPbar(0) = 5    'データ（行）数
            .CntFP.mcntFPintPbar(1) = 1   'メ－タセット
            .CntFP.cntsubFP_Disp(6)       'メ－ター表示
            .CntFP.Refresh()        'データグリッド
            SubMSG_Display_1(37, 37)      '処理中です

            ' Must run before the switches are copied and before subDate_SET, which reads
            ' gintRbn2_Type.
            Call SubRBox_CBox_Set()


            ' Dept, shop and all-shop rows follow boxes 1, 2 and 3 of the first check group.
            gblnBusyo = gblnChk1_Flag1
            gblnItemTenpo = gblnChk1_Flag2
            gblnAllTenpo = gblnChk1_Flag3

            Call subDate_SET()

            Dim strNM As String
            '0.その他名称から
            strNM = ""
            With gobjSNAME
                .subその他名_Clear_All()
                .mudtSNAME(0).mintKAISYA = gintIni会社
                .mudtSNAME(0).mintMAIN = 51    '勘定科目
                .mudtSNAME(0).mlngSUB = 0      '
                ' The other-name object builds the select text for main key 51, and the rows are
                ' loaded into gdtbSNAME.
                strNM = .fncSNAME_Select()
                Call .FncSQL_DataTable_Get(gdtbSNAME, strNM)
            End With

            'サブ
            gdtbSub.Clear()


            .CntFP.mcntFPintPbar(1) = 2       'メ－タセット
            .CntFP.cntsubFP_Disp(6)       'メ－ター表示
            .CntFP.Refresh()        'データグリッド

            ' CInt throws on empty or non-numeric text in the major category boxes.
            intKEY1_From = CInt(gFrmプリント範囲.txt大分類From.Text)
            intKEY1_To = CInt(gFrmプリント範囲.txt大分類To.Text)

            ' Categories are numbered in the order of the entry form's category table. Codes 1, 2,
            ' 5 and 9 with the range 2 to 5 give code 2 as NO 1 and code 5 as NO 2.
            intCnt = 0
            For intI = 0 To .gdtbDbnri.Rows.Count - 1
                rowDbnri = .gdtbDbnri.Rows(intI)
                '範囲外除外
                If CInt(rowDbnri("CD")) < intKEY1_From Or CInt(rowDbnri("CD")) > intKEY1_To Then
                    Continue For
                End If
                '分類判定

                intCnt = intCnt + 1          'データセット
                rowSub = gdtbSub.NewRow
                rowSub("CD") = CInt(rowDbnri("CD"))
                rowSub("NAME") = CStr(rowDbnri("NM"))
                rowSub("NO") = intCnt
                gdtbSub.Rows.Add(rowSub)
            Next

            'メインデータクリア
            gdtbMain.Clear()

            If blnFLG = True Then
                '２．売上取得
                .CntFP.mcntFPintPbar(1) = 3       'メ－タセット
                .CntFP.cntsubFP_Disp(6)       'メ－ター表示
                .CntFP.Refresh()        'データグリッド
                blnFLG = FncData_Get_期間()   '新売上データセット（細）
            End If

            If blnFLG = True Then
                '３．最後に取得したデータのソート
                .CntFP.mcntFPintPbar(1) = 4       'メ－タセット
                .CntFP.cntsubFP_Disp(6)       'メ－ター表示
                .CntFP.Refresh()        'データグリッド
                ' Sorting copies the rows, in view order, into a clone with the same columns and
                ' primary key. gdtbMain then refers to the new table, and the cleared old one is
                ' dropped.
                dv = gdtbMain.DefaultView
                dt = gdtbMain.Clone
                dv.Sort = strSort
                For Each drv In dv
                    dt.ImportRow(drv.Row)
                Next
                gdtbMain.Clear()
                gdtbMain = dt
            End If

            If blnFLG = True Then
                .CntFP.mcntFPintPbar(1) = 5       'メ－タセット
                .CntFP.cntsubFP_Disp(6)       'メ－ター表示
                gFrmプリント範囲.CntFP.mcntFPstrMsg = ""
                .CntFP.cntsubFP_Disp(5)

                mdecRec_Cnt = gdtbMain.Rows.Count

                ' With no rows, message 15 is shown in a box, focus returns to the 払出店舗 From box,
                ' and the function returns False.
                If mdecRec_Cnt = 0 Then
                    blnFLG = False
                    SubMSG_Display_2(15, 15)
                    .txtカラーFrom.Focus()
                    GoTo PExit
                End If
            End If
        End With

PExit:
        Return blnFLG
    End Function

    ''' <summary>
    ''' Sets up the aggregation form and shows it modally, then reads its results from
    ''' gudtOutTable_1. subPara_new is called before any parameter is set. The common conditions are
    ''' added, grouping is ranked 1 shop, 2 slot 43, 3 slot 41 and 4 major category, and the period
    ''' comes from glngDate_S and glngDate_E.
    ''' </summary>
    Private Function FncData_Get_期間() As Boolean
        Dim blnFLG As Boolean = True

        With gFrm集計明細
            .subPara_new()

            'データセットテーブル
            .gintDataTableNo = 1
            .gintBaraType = 0  '単品
            .gblnFrmDisp = True
            .gintTanaDate = 0

            Call sub集計明細_共通項目作成()

            .gPara基本(37).intGroup = 0	   ' グループ化指定フラグ 0:なし 0以外:順位	ｶﾗｰ
            .gPara基本(3).intGroup = 1	   ' グループ化指定フラグ 0:なし 0以外:順位	店舗
            .gPara基本(43).intGroup = 2    ' グループ化指定フラグ 0:なし 0以外:順位	品番
            .gPara基本(41).intGroup = 3    ' グループ化指定フラグ 0:なし 0以外:順位	サイズ
            .gPara基本(4).intGroup = 4	   ' グループ化指定フラグ 0:なし 0以外:順位	大分類


            '期間指定
            .gPara基本(1).blnWhereFlag = True
            ' The period condition is turned on for every fetch.
            .gPara基本(1).lngFrom = glngDate_S
            .gPara基本(1).lngTo = glngDate_E

            'ゲットフラグ
            .gPara取得(17).blnGetFlag = True
            .gPara明細(1).blnGetFlag = True   '出荷数
            .gPara明細(2).blnGetFlag = True   'データセットテーブル：出荷数
            'データセットテーブル部分
            .ShowDialog()

            ' gblnCancel True means the run was cancelled. Nothing is folded in that case, and the
            ' fetch fails.
            If .gblnCancel = False Then
                Call subdtbData_To_dtbMain_Syori(1)
            Else
                blnFLG = False
            End If
        End With

        Return blnFLG
    End Function

    ''' <summary>
    ''' Passes the week start, fiscal start and closing day to the date control, with the From date,
    ''' slashes removed, as both its start and end. Type 1 uses that single day. Types 2 to 5 use
    ''' the derived week, month, quarter or year. Type 6 uses the From and To boxes. Other types
    ''' leave the previous period unchanged.
    ''' </summary>
    Private Sub subDate_SET()

        With gFrmプリント範囲

            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日
            gobj日付管理.mintStartDate = Replace(.txt日付From.Text, "/", "")
            gobj日付管理.mintEndDate = Replace(.txt日付From.Text, "/", "")

            gobj日付管理.Fnc日付範囲取得()
            gobj日付管理.Fnc年月範囲取得()
        End With


        Select Case gintRbn2_Type
            Case 1      '日付
                glngDate_S = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")
                glngDate_E = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")
            Case 2      '週別
                With gobj日付管理
                    glngDate_S = .mintStart週日付
                    glngDate_E = .mintEnd週日付

                End With
            Case 3      '月別
                With gobj日付管理
                    glngDate_S = .mintStart月日付
                    glngDate_E = .mintEnd月日付
                End With
            Case 4      '４半期
                With gobj日付管理
                    glngDate_S = .mintStart４半日付
                    glngDate_E = .mintEnd４半日付
                End With
            Case 5      '年月別
                With gobj日付管理
                    glngDate_S = .mintStart年日付
                    glngDate_E = .mintEnd年日付
                End With
            Case 6      '期間指定
                glngDate_S = Replace(gFrmプリント範囲.txt日付From.Text, "/", "")
                glngDate_E = Replace(gFrmプリント範囲.txt日付To.Text, "/", "")
        End Select

    End Sub

    Private Sub SubRBox_CBox_Set()

        ' Clears all radio types and check flags, then reads each group only when its definition
        ' flag is 1. In a radio group the first checked option from 1 to 8 wins, while check boxes
        ' are read independently.
        gintRbn1_Type = 0
        gintRbn2_Type = 0
        gintRbn3_Type = 0

        gblnChk1_Flag1 = False
        gblnChk1_Flag2 = False
        gblnChk1_Flag3 = False
        gblnChk1_Flag4 = False
        gblnChk1_Flag5 = False
        gblnChk1_Flag6 = False
        gblnChk1_Flag7 = False
        gblnChk1_Flag8 = False

        gblnChk2_Flag1 = False
        gblnChk2_Flag2 = False
        gblnChk2_Flag3 = False
        gblnChk2_Flag4 = False
        gblnChk2_Flag5 = False
        gblnChk2_Flag6 = False
        gblnChk2_Flag7 = False
        gblnChk2_Flag8 = False

        With gFrmプリント範囲
            'ラジオボックス１設定（レポート種類）
            If .gudtラジオボックス項目Data(1).mintFlag = 1 Then
                If .rbn1_1.Checked = True Then
                    gintRbn1_Type = 1
                ElseIf .rbn1_2.Checked = True Then
                    gintRbn1_Type = 2
                ElseIf .rbn1_3.Checked = True Then                 '単発
                    gintRbn1_Type = 3
                ElseIf .rbn1_4.Checked = True Then
                    gintRbn1_Type = 4
                ElseIf .rbn1_5.Checked = True Then
                    gintRbn1_Type = 5
                ElseIf .rbn1_6.Checked = True Then
                    gintRbn1_Type = 6
                ElseIf .rbn1_7.Checked = True Then
                    gintRbn1_Type = 7
                ElseIf .rbn1_8.Checked = True Then
                    gintRbn1_Type = 8
                End If
            End If

            '
            If .gudtラジオボックス項目Data(2).mintFlag = 1 Then
                If .rbn2_1.Checked = True Then
                    gintRbn2_Type = 1
                ElseIf .rbn2_2.Checked = True Then
                    gintRbn2_Type = 2
                ElseIf .rbn2_3.Checked = True Then                 '単発
                    gintRbn2_Type = 3
                ElseIf .rbn2_4.Checked = True Then
                    gintRbn2_Type = 4
                ElseIf .rbn2_5.Checked = True Then
                    gintRbn2_Type = 5
                ElseIf .rbn2_6.Checked = True Then
                    gintRbn2_Type = 6
                ElseIf .rbn2_7.Checked = True Then
                    gintRbn2_Type = 7
                ElseIf .rbn2_8.Checked = True Then
                    gintRbn2_Type = 8
                End If
            End If

            '
            If .gudtラジオボックス項目Data(3).mintFlag = 1 Then
                If .rbn3_1.Checked = True Then
                    gintRbn3_Type = 1
                ElseIf .rbn3_2.Checked = True Then
                    gintRbn3_Type = 2
                ElseIf .rbn3_3.Checked = True Then                 '単発
                    gintRbn3_Type = 3
                ElseIf .rbn3_4.Checked = True Then
                    gintRbn3_Type = 4
                ElseIf .rbn3_5.Checked = True Then
                    gintRbn3_Type = 5
                ElseIf .rbn3_6.Checked = True Then
                    gintRbn3_Type = 6
                ElseIf .rbn3_7.Checked = True Then
                    gintRbn3_Type = 7
                ElseIf .rbn3_8.Checked = True Then
                    gintRbn3_Type = 8
                End If
            End If

            'チェックボックス１設定()
            If .gudtチェックボックス項目Data(1).mintFlag = 1 Then  '                    '     
                If .chk1_1.Checked = True Then
                    gblnChk1_Flag1 = True
                End If
                If .chk1_2.Checked = True Then
                    gblnChk1_Flag2 = True
                End If
                If .chk1_3.Checked = True Then
                    gblnChk1_Flag3 = True
                End If
                If .chk1_4.Checked = True Then
                    gblnChk1_Flag4 = True
                End If
                If .chk1_5.Checked = True Then
                    gblnChk1_Flag5 = True
                End If
                If .chk1_6.Checked = True Then
                    gblnChk1_Flag6 = True
                End If
                If .chk1_7.Checked = True Then
                    gblnChk1_Flag7 = True
                End If
                If .chk1_8.Checked = True Then
                    gblnChk1_Flag8 = True
                End If
            End If

            If .gudtチェックボックス項目Data(2).mintFlag = 1 Then
                If .chk2_1.Checked = True Then
                    gblnChk2_Flag1 = True
                End If
                If .chk2_2.Checked = True Then
                    gblnChk2_Flag2 = True
                End If
                If .chk2_3.Checked = True Then
                    gblnChk2_Flag3 = True
                End If
                If .chk2_4.Checked = True Then
                    gblnChk2_Flag4 = True
                End If
                If .chk2_5.Checked = True Then
                    gblnChk2_Flag5 = True
                End If
                If .chk2_6.Checked = True Then
                    gblnChk2_Flag6 = True
                End If
                If .chk2_7.Checked = True Then
                    gblnChk2_Flag7 = True
                End If
                If .chk2_8.Checked = True Then
                    gblnChk2_Flag8 = True
                End If
            End If

        End With

    End Sub

    '画面定義クラス用
    Public Structure XmlData
        '表題ヘッダー対応
        Public Xml名称 As String                    '

        ''' <summary>
        ''' XmlSerializer maps each public field to an element of the same name, so renaming a field
        ''' stops existing files from filling it. Each field holds one comma-separated definition
        ''' line.
        ''' </summary>
        Public Xmlタイトル As String   '
        Public Xml店舗 As String   '
        Public Xml年月 As String   '
        Public Xml日付 As String   '
        Public Xml大分類 As String   '
        Public Xml分類 As String   '

        Public Xml部門 As String   '
        Public Xml仕入先 As String   '
        Public Xmlメーカー As String   '
        Public Xml商品 As String   '
        Public Xml得意先 As String   '
        Public Xml担当者 As String   '
        Public Xmlクラス As String   '
        Public Xml委託 As String   '
        Public Xmlレポート As String   '
        Public Xmlレジ As String   '
        Public Xml品番 As String   '
        Public Xmlカラー As String   '
        Public Xmlサイズ As String   '
        Public Xml季節 As String   '

        Public Xml年月日 As String
        Public Xml年月日２ As String   '
        Public Xml年月日３ As String   '
        Public Xml年月日４ As String   '

        Public Xmlチェック1 As String
        Public Xmlチェック2 As String
        Public Xmlラジオ1 As String

        Public Xmlラジオ2 As String

        Public Xmlラジオ3 As String

        Public Xml帳票ヘッダーA As String
        Public Xml帳票ヘッダーB As String
        Public Xml帳票ヘッダーC As String
        Public Xml帳票ヘッダーD As String

        Public Xmlプリンター As String              'ローカル指定プリンター名
    End Structure

End Class
