''' <summary>
''' A stock-movement report. The outer group is the sending store and department, the inner group is
''' the receiving store and department, and each detail row shows quantity and amount cells for each
''' category plus a total cell. All data comes from gdtbMain and gdtbSub.
''' </summary>
Public Class RptYD6021_Out
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Counts the detail rows within the current receiving group, for background banding.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Index of the next gdtbMain row that FetchData will hand out.
    ''' </summary>
    Dim mintI As Integer = 0
    ''' <summary>
    ''' Read once, when the report object is created. gdtbMain must therefore be filled before New
    ''' is called, and rows added afterwards are never fetched.
    ''' </summary>
    Dim mintDitailMax As Integer = gdtbMain.Rows.Count
    ''' <summary>
    ''' Set to gdtbMain.Rows(mintI) at the start of each FetchData call and read by every later step
    ''' of that call. After EOF it still points at the last row served.
    ''' </summary>
    Dim Row As DataRow
    ''' <summary>
    ''' Sending store code of the current row, from OUT_TENPO. FetchData packs it into KEY and
    ''' compares it with 99999 to find the all-store total row.
    ''' </summary>
    Dim intTENPO As Integer
    ''' <summary>
    ''' Sending department code, from OUT_BUSYO. It is the low part of KEY, and 99999 marks the
    ''' department total row.
    ''' </summary>
    Dim intBUSYO As Integer
    ''' <summary>
    ''' Receiving store code, from IN_TENPO. It is the high part of KEY_SUB and, unlike the sending
    ''' codes, gets no special handling for 99999.
    ''' </summary>
    Dim intATENPO As Integer
    ''' <summary>
    ''' Receiving department code, from IN_BUSYO. It is the low part of KEY_SUB.
    ''' </summary>
    Dim intABUSYO As Integer
    ''' <summary>
    ''' Built again for each of the 17 category columns, for example KOSU07. The same string names
    ''' both the gdtbMain column and the report field, so the two sets of names must stay identical.
    ''' </summary>
    Dim strKOSU As String
    ''' <summary>
    ''' The amount counterpart of strKOSU, for example DKEI07. It also names the column and the
    ''' field at once.
    ''' </summary>
    Dim strDkei As String
    Dim intI As Integer

    ''' <summary>
    ''' Also read once, at creation. It decides both the column layout and the cell FetchData writes
    ''' the total into, so gdtbSub must not change between New and the end of the run.
    ''' </summary>
    Dim intSubMax As Integer = gdtbSub.Rows.Count

    ''' <summary>
    ''' Adds the unbound fields, fills the page header values and lays out the condition and
    ''' category headers before the first fetch.
    ''' </summary>
    Private Sub RptYD6021_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        ' A total page setting of 1 hides the page-number box and its label and moves Label6 to
        ' 9.66. The total-page count then runs over the whole report.
        If gintIniTotalPage = 1 Then
            Me.Label6.Left = 9.66F
            Me.txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            Me.txtPage.Visible = False
            Me.Label5.Visible = False
        End If
        ' This runs before the fields are added. It reads only globals, the print-range form and
        ' gdtbSub, and it fixes the section heights before any section is formatted.
        Call sub検索条件設定処理()
        ' The five page-header fields get their values near the end of this method, so they have
        ' to be added first. The Value assignments below look them up by exactly these names.
        Me.Fields.Add("PGMID")
        Me.Fields.Add("VER")
        Me.Fields.Add("SEQ")
        Me.Fields.Add("DATE")
        Me.Fields.Add("TITLE")

        ' Sending-side code and name fields, written again by FetchData on every row. For the
        ' 99999 total rows the code field holds the number itself and the name field holds a fixed
        ' caption.
        Me.Fields.Add("TENPO_CD")
        Me.Fields.Add("TENPO_NM")
        Me.Fields.Add("BUSYO_CD")
        Me.Fields.Add("BUSYO_NM")

        ' KEY and KEY_SUB receive the packed numeric keys that FetchData computes. TENPO, BUSYO,
        ' TNAME and BNAME receive the receiving store and department codes and names.
        Me.Fields.Add("KEY")
        Me.Fields.Add("KEY_SUB")
        Me.Fields.Add("TENPO")
        Me.Fields.Add("BUSYO")
        Me.Fields.Add("TNAME")
        Me.Fields.Add("BNAME")
        ' Eighteen amount fields and, below, eighteen quantity fields: one for each cell of up to
        ' three lines of six. FetchData copies 01 to 17 from the row and writes the total into 06,
        ' 12 or 18, so all eighteen must exist even when fewer cells are shown.
        Me.Fields.Add("DKEI01")
        Me.Fields.Add("DKEI02")

        Me.Fields.Add("DKEI03")
        Me.Fields.Add("DKEI04")
        Me.Fields.Add("DKEI05")
        Me.Fields.Add("DKEI06")
        Me.Fields.Add("DKEI07")
        Me.Fields.Add("DKEI08")
        Me.Fields.Add("DKEI09")
        Me.Fields.Add("DKEI10")
        Me.Fields.Add("DKEI11")
        Me.Fields.Add("DKEI12")
        Me.Fields.Add("DKEI13")
        Me.Fields.Add("DKEI14")
        Me.Fields.Add("DKEI15")
        Me.Fields.Add("DKEI16")
        Me.Fields.Add("DKEI17")
        Me.Fields.Add("DKEI18")

        ' Quantity fields, paired by number with the DKEI fields above. Their names must match the
        ' KOSUnn columns of gdtbMain, because FetchData uses one string for both the read and the
        ' write.
        Me.Fields.Add("KOSU01")
        Me.Fields.Add("KOSU02")
        Me.Fields.Add("KOSU03")
        Me.Fields.Add("KOSU04")
        Me.Fields.Add("KOSU05")
        Me.Fields.Add("KOSU06")
        Me.Fields.Add("KOSU07")
        Me.Fields.Add("KOSU08")
        Me.Fields.Add("KOSU09")
        Me.Fields.Add("KOSU10")
        Me.Fields.Add("KOSU11")
        Me.Fields.Add("KOSU12")
        Me.Fields.Add("KOSU13")
        Me.Fields.Add("KOSU14")
        Me.Fields.Add("KOSU15")
        Me.Fields.Add("KOSU16")
        Me.Fields.Add("KOSU17")
        Me.Fields.Add("KOSU18")

        ' The banding counter restarts here, so a rerun of the report also begins on white.
        i = 0
        ' FetchData never writes these five fields, so the values set here stay the same on every
        ' page of the run.
        Me.Fields("PGMID").Value = gstrPGMID
        Me.Fields("VER").Value = gstrVER
        ' "#######0" prints the sequence without grouping separators, and zero as 0.
        Me.Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' Now is read only once, here. Every page therefore prints the time the report was
        ' initialized, not the time that page was formatted.
        Me.Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
        ' The title is the first entry of the print-range form's mcntHP_NAME list, read at this
        ' moment. Nothing later in the run writes TITLE again.
        Me.Fields("TITLE").Value = gFrmプリント範囲.CntHP.mcntHP_NAME(0)
        ' These labels start visible. FetchData hides the two code labels again for rows that
        ' carry 99999.
        Me.lblTENPO.Visible = True
        Me.lblTenpoCD.Visible = True
        Me.lblTENPONM.Visible = True

        Me.lblBUSYO.Visible = True
        Me.lblBUSYOCD.Visible = True
        Me.lblBUSYONM.Visible = True

    End Sub

    ''' <summary>
    ''' Serves one gdtbMain row per call: it sets the two group keys, the store and department codes
    ''' and names, the category cells and the total cell.
    ''' </summary>
    Private Sub RptYD6021_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData


        ' Declared inside FetchData, so its value never carries over from one row to the next.
        Dim intNO As Integer = 0

        ' Once past the last row, setting EOF ends the run. An empty gdtbMain ends it on the first
        ' call, with no detail rows.
        If Me.mintI > Me.mintDitailMax - 1 Then
            ' Nothing is written to any field on this last call, so the fields still hold the
            ' values of the previous row.
            eArgs.EOF = True
            Exit Sub
        End If

        ' The codes are converted implicitly to Integer, so a DBNull in any of the four columns
        ' throws InvalidCastException.
        Me.Row = gdtbMain.Rows(Me.mintI)
        Me.intTENPO = Me.Row.Item("OUT_TENPO")
        Me.intBUSYO = Me.Row.Item("OUT_BUSYO")
        Me.intATENPO = Me.Row.Item("IN_TENPO")
        Me.intABUSYO = Me.Row.Item("IN_BUSYO")
        ' Packs the sending store and department into the outer group key. For example, store 12
        ' and department 345 give 12 * 10000 + 345 = 120345. The largest pair, 99999 and 99999,
        ' gives 1000089999, which still fits in an Integer.
        Me.Fields("KEY").Value = (Me.intTENPO * 10000) + Me.intBUSYO
        ' Packs the receiving store and department into the inner group key. For example, store 7
        ' and department 20 give 7 * 100000 + 20 = 700020. The product is worked out in Integer
        ' before CDec, so a store code of 21475 or more overflows and throws.
        Me.Fields("KEY_SUB").Value = CDec(Me.intATENPO * 100000) + Me.intABUSYO
        ' A department of 99999 marks the department total row. Its code label is hidden and its
        ' name is printed as 店舗合計 instead of being looked up.
        If intBUSYO = 99999 Then
            ' Only the code label is switched off; the name label stays as it is. The Else branch
            ' turns the code label back on, so a normal row that follows a total row shows its
            ' code again.
            Me.lblBUSYOCD.Visible = False
            ' The number 99999 is stored unformatted, while the Else branch stores text produced
            ' by Format. The field therefore holds an Integer on total rows and a String on all
            ' other rows.
            Me.Fields("BUSYO_CD").Value = intBUSYO
            ' The fixed caption replaces the name lookup, so fncTenpo_Nm_Get is never called with
            ' the sending department code 99999.
            Me.Fields("BUSYO_NM").Value = "店舗合計"

        Else
            Me.lblBUSYOCD.Visible = True
            ' "#0" prints the code as plain digits with no separators or padding: 345 prints as
            ' 345, and 0 prints as 0.
            Me.Fields("BUSYO_CD").Value = Format(intBUSYO, "#0")
            ' Department names come from fncTenpo_Nm_Get and store names from fncColor_Nm_Get,
            ' both here and for the receiving side below. Changing either lookup therefore changes
            ' both sides of the report.
            Me.Fields("BUSYO_NM").Value = fncTenpo_Nm_Get(intBUSYO)
        End If

        ' A store of 99999 marks the all-store total and is handled the same way, with the name
        ' 全店合計.
        If intTENPO = 99999 Then
            ' As in the department branch, the Else side turns this label back on, so its
            ' visibility always follows the row that was just fetched.
            Me.lblTenpoCD.Visible = False
            Me.Fields("TENPO_CD").Value = intTENPO
            Me.Fields("TENPO_NM").Value = "全店合計"
        Else
            Me.lblTenpoCD.Visible = True
            Me.Fields("TENPO_CD").Value = Format(intTENPO, "#0")
            Me.Fields("TENPO_NM").Value = fncColor_Nm_Get(intTENPO)
        End If
        ' The receiving codes have no 99999 branch. A receiving code of 99999 prints as the digits
        ' 99999 and is passed to the name lookups like any other code.
        Me.Fields("TENPO").Value = Format(intATENPO, "#0")
        Me.Fields("BUSYO").Value = Format(intABUSYO, "#0")
        Me.Fields("TNAME").Value = fncColor_Nm_Get(intATENPO)
        Me.Fields("BNAME").Value = fncTenpo_Nm_Get(intABUSYO)

        ' Every row must carry KOSU01 to KOSU17 and DKEI01 to DKEI17, whatever the number of
        ' categories. A missing column throws, and CDec throws on DBNull. Cells past the category
        ' count are still filled but stay hidden.
        For intNO = 1 To 17
            ' Format with "00" pads to two digits, so 7 gives KOSU07 and 17 gives KOSU17. These
            ' match the field names added in DataInitialize.
            Me.strKOSU = "KOSU" & Format(intNO, "00")
            Me.strDkei = "DKEI" & Format(intNO, "00")
            ' "#,##0" groups thousands and rounds to a whole number: 1234567.6 prints as
            ' 1,234,568, and -1500 prints as -1,500.
            Me.Fields(strKOSU).Value = Format(CDec(Me.Row.Item(strKOSU)), "#,##0")
            ' Amounts use the same grouping as quantities, so the two cells of a category print
            ' alike.
            Me.Fields(strDkei).Value = Format(CDec(Me.Row.Item(strDkei)), "#,##0")
        Next

        ' The total goes into the last cell of the band of six in use: cell 06 for 1 to 5
        ' categories, cell 12 for 6 to 11, and cell 18 otherwise. These ranges must stay the same
        ' as the Select at the end of sub検索条件設定処理, which shows that cell and sizes the sections.
        Select Case intSubMax
            ' With 3 categories, cells 01 to 03 hold categories, 04 and 05 stay hidden and 06
            ' shows the total. With 5 categories, cell 06 comes directly after the last category.
            Case 1 To 5
                ' Overwrites the KOSU06 and DKEI06 values the loop has just copied. With five or
                ' fewer categories, column 06 is not a category column.
                Me.Fields("DKEI06").Value = Format(CDec(Me.Row.Item("TDKEI")), "#,##0")
                Me.Fields("KOSU06").Value = Format(CDec(Me.Row.Item("TKOSU")), "#,##0")
            ' With 6 categories, cells 07 to 11 stay hidden. With 11, the total in cell 12 comes
            ' directly after the last category. The loop has already copied KOSU12 and DKEI12 from
            ' the row, and this branch overwrites them.
            Case 6 To 11
                Me.Fields("DKEI12").Value = Format(CDec(Me.Row.Item("TDKEI")), "#,##0")
                Me.Fields("KOSU12").Value = Format(CDec(Me.Row.Item("TKOSU")), "#,##0")
            ' Covers 12 categories or more. The loop above stops at 17, so cell 18 is never copied
            ' from the row and holds only TDKEI and TKOSU. Every row must carry those two columns,
            ' whichever branch runs.
            Case Else
                ' Also reached when gdtbSub is empty, so an empty category list still puts the
                ' total in cell 18.
                Me.Fields("DKEI18").Value = Format(CDec(Me.Row.Item("TDKEI")), "#,##0")
                Me.Fields("KOSU18").Value = Format(CDec(Me.Row.Item("TKOSU")), "#,##0")
        End Select

        ' The index moves on only after every field of the row has been filled. If an exception is
        ' thrown partway, mintI still points at the same row.
        Me.mintI = Me.mintI + 1
        ' Setting EOF to False tells the engine that the fields now hold a row to print.
        eArgs.EOF = False

    End Sub

    ''' <summary>
    ''' Adds a bookmark for each detail row and applies the alternating background.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Dim intX As Integer = 2
        ' The bookmark text is built from the labels' texts as they stand when this row is
        ' formatted. The captions come from header entry 2, as in the key header.
        Detail.AddBookmark("(" & gudt帳票ヘッダー項目Data(intX).mstrHeaderNm1 & "：" & lblTenpoCD.Text & ")" & lblTENPONM.Text & _
        "(" & gudt帳票ヘッダー項目Data(intX).mstrHeaderNm3 & "：" & lblBUSYOCD.Text & ")" & lblBUSYONM.Text & _
        "(" & gudt帳票ヘッダー項目Data(intX).mstrHeaderNm8 & "：" & lblITENPO.Text & ")" & lblNameT.Text & _
        "(" & gudt帳票ヘッダー項目Data(intX).mstrHeaderNm9 & "：" & lblIBUSYO.Text & ")" & lblNameB.Text)

        ' Rows alternate between White and WhiteSmoke, starting with white: rows 0, 1 and 2 get
        ' White, WhiteSmoke and White.
        If i Mod 2 = 0 Then
            Detail.BackColor = Color.White
        Else
            Detail.BackColor = Color.WhiteSmoke
        End If
        ' The counter only goes up here. GrpFSUB_Format and DataInitialize are the only places
        ' that set it back to 0.
        i = i + 1
    End Sub
    ''' <summary>
    ''' Restarting the counter at each receiving-group footer makes the first row of the next group
    ''' white again.
    ''' </summary>
    Private Sub GrpFSUB_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFSUB.Format
        i = 0
    End Sub

#Region " ActiveReports デザイナにより生成されたコード "


    Public Sub New()
        MyBase.New()

        ' The section fields are cleared here and bound again by InitializeReport from the loaded
        ' layout.
        Me.PageHeader = Nothing
        Me.GrpHKey = Nothing
        Me.GrpHSub = Nothing
        Me.Detail = Nothing
        Me.GrpFSUB = Nothing
        Me.GrpFKey = Nothing
        Me.PageFooter = Nothing

        '帳票の初期化
        Me.InitializeReport()

    End Sub

    'Section は、次のメンバを含むコンテナ クラスです。
    'ReportHeader, ReportFooter, PageHeader, PageFooter, GroupHeader1-10, GroupFooter1-10, Detail
    'これらのオブジェクトをイベントプロシージャに記述する場合
    'コード エディタの上部にある [クラス名] コンボ ボックスでオブジェクト名を選択し、

    'コード エディタの上部にある [メソッド名] コンボ ボックスで
    'イベントを選択します。

    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents GrpHKey As DataDynamics.ActiveReports.GroupHeader
    Private WithEvents GrpHSub As DataDynamics.ActiveReports.GroupHeader
    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses on Detail.Format and GrpFSUB.Format bind to
    ''' whatever section object the field holds. The handlers are hooked to the loaded layout when
    ''' InitializeReport assigns these fields.
    ''' </summary>
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents GrpFSUB As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents GrpFKey As DataDynamics.ActiveReports.GroupFooter
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter

    'デザイナによって生成されたコードは、常にこのプロシージャを呼びます。
    '必要に応じて修正して下さい。
    'コード エディタを使用して修正してください。
    Public Sub InitializeReport()
        ' Every control below is taken by its position in its section. The control order in
        ' RptYD6021_Out.rpx must match these indexes. Reordering the layout shifts every
        ' assignment, and a CType to the wrong control type throws.
        Me.LoadLayout(Me.GetType, "YD6021.RptYD6021_Out.rpx")
        ' Sections are looked up by name, so these seven strings must match the section names in
        ' the layout. The controls inside them are taken by index instead.
        Me.PageHeader = Me.Sections("PageHeader")
        Me.GrpHKey = Me.Sections("GrpHKey")
        Me.GrpHSub = Me.Sections("GrpHSub")
        Me.Detail = Me.Sections("Detail")
        Me.GrpFSUB = Me.Sections("GrpFSUB")
        Me.GrpFKey = Me.Sections("GrpFKey")
        Me.PageFooter = Me.Sections("PageFooter")
        ' The page-header controls fill indexes 0 to 11. txtPage, txtTotalPage, Label5 and Label6
        ' are the ones DataInitialize changes for the total-page setting.
        Me.Label1 = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtSEQ = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtPGMID = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtHead = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        Me.txtPage = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        ' GrpHKey holds 84 controls, indexes 0 to 83. They are the condition labels lbl1 to lbl10
        ' with their From, To and Kara labels, lbl11 to lbl13, two lines, the six store and
        ' department labels, lblH001 to lblH015 and the category captions lblH01 to lblH18.
        Me.Line1 = CType(Me.GrpHKey.Controls(0), DataDynamics.ActiveReports.Line)
        Me.lblBUSYO = CType(Me.GrpHKey.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblBUSYOCD = CType(Me.GrpHKey.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblBUSYONM = CType(Me.GrpHKey.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lbl1 = CType(Me.GrpHKey.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.GrpHKey.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.GrpHKey.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.GrpHKey.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.GrpHKey.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.GrpHKey.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(Me.GrpHKey.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.GrpHKey.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.GrpHKey.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.GrpHKey.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.GrpHKey.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.GrpHKey.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.GrpHKey.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.GrpHKey.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.GrpHKey.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.GrpHKey.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.GrpHKey.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.GrpHKey.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.GrpHKey.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.GrpHKey.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.GrpHKey.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.GrpHKey.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.GrpHKey.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.GrpHKey.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.GrpHKey.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.GrpHKey.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.GrpHKey.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.GrpHKey.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.GrpHKey.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.GrpHKey.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.GrpHKey.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.GrpHKey.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.GrpHKey.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.GrpHKey.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.GrpHKey.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.GrpHKey.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.GrpHKey.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.GrpHKey.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.GrpHKey.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.GrpHKey.Controls(43), DataDynamics.ActiveReports.Label)
        Me.LineHead = CType(Me.GrpHKey.Controls(44), DataDynamics.ActiveReports.Line)
        Me.lbl12 = CType(Me.GrpHKey.Controls(45), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(Me.GrpHKey.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lbl13 = CType(Me.GrpHKey.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lblTENPO = CType(Me.GrpHKey.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lblTenpoCD = CType(Me.GrpHKey.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lblTENPONM = CType(Me.GrpHKey.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lblH007 = CType(Me.GrpHKey.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lblH008 = CType(Me.GrpHKey.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lblH009 = CType(Me.GrpHKey.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lblH010 = CType(Me.GrpHKey.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lblH011 = CType(Me.GrpHKey.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lblH012 = CType(Me.GrpHKey.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lblH013 = CType(Me.GrpHKey.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lblH014 = CType(Me.GrpHKey.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lblH003 = CType(Me.GrpHKey.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lblH001 = CType(Me.GrpHKey.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lblH015 = CType(Me.GrpHKey.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lblH006 = CType(Me.GrpHKey.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lblH005 = CType(Me.GrpHKey.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lblH004 = CType(Me.GrpHKey.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lblH002 = CType(Me.GrpHKey.Controls(65), DataDynamics.ActiveReports.Label)
        ' The category captions lblH01 to lblH18 sit in numeric order at indexes 66 to 83.
        ' sub検索条件設定処理 finds them by name through Controls, so it depends on the control names, not
        ' on these indexes.
        Me.lblH01 = CType(Me.GrpHKey.Controls(66), DataDynamics.ActiveReports.Label)
        Me.lblH02 = CType(Me.GrpHKey.Controls(67), DataDynamics.ActiveReports.Label)
        Me.lblH03 = CType(Me.GrpHKey.Controls(68), DataDynamics.ActiveReports.Label)
        Me.lblH04 = CType(Me.GrpHKey.Controls(69), DataDynamics.ActiveReports.Label)
        Me.lblH05 = CType(Me.GrpHKey.Controls(70), DataDynamics.ActiveReports.Label)
        Me.lblH06 = CType(Me.GrpHKey.Controls(71), DataDynamics.ActiveReports.Label)
        Me.lblH07 = CType(Me.GrpHKey.Controls(72), DataDynamics.ActiveReports.Label)
        Me.lblH08 = CType(Me.GrpHKey.Controls(73), DataDynamics.ActiveReports.Label)
        Me.lblH09 = CType(Me.GrpHKey.Controls(74), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.GrpHKey.Controls(75), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(Me.GrpHKey.Controls(76), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.GrpHKey.Controls(77), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(Me.GrpHKey.Controls(78), DataDynamics.ActiveReports.Label)
        Me.lblH14 = CType(Me.GrpHKey.Controls(79), DataDynamics.ActiveReports.Label)
        Me.lblH15 = CType(Me.GrpHKey.Controls(80), DataDynamics.ActiveReports.Label)
        Me.lblH16 = CType(Me.GrpHKey.Controls(81), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(Me.GrpHKey.Controls(82), DataDynamics.ActiveReports.Label)
        Me.lblH18 = CType(Me.GrpHKey.Controls(83), DataDynamics.ActiveReports.Label)
        ' The Detail section holds 40 controls: 36 category cells plus lblNameB, lblIBUSYO,
        ' lblITENPO and lblNameT. The cells are not in numeric order; for example, lblKOSU01 is at
        ' index 36, and lblKOSU06 comes before lblKOSU05.
        Me.lblDKEI01 = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblKOSU02 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblDKEI02 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblKOSU03 = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblDKEI03 = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblKOSU04 = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblDKEI04 = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblKOSU06 = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblDKEI06 = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblKOSU05 = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblDKEI05 = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        ' lblNameB, lblIBUSYO, lblITENPO and lblNameT are the receiving-side labels. Detail_Format
        ' reads them for the last two parts of each bookmark.
        Me.lblNameB = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblIBUSYO = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblDKEI07 = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblKOSU08 = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblDKEI08 = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblKOSU09 = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblDKEI09 = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblKOSU10 = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblDKEI10 = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblKOSU12 = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lblDKEI12 = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lblKOSU11 = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lblDKEI11 = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lblDKEI13 = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lblKOSU14 = CType(Me.Detail.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lblDKEI14 = CType(Me.Detail.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lblKOSU15 = CType(Me.Detail.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lblDKEI15 = CType(Me.Detail.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lblKOSU16 = CType(Me.Detail.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lblDKEI16 = CType(Me.Detail.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lblKOSU18 = CType(Me.Detail.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lblDKEI18 = CType(Me.Detail.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lblKOSU17 = CType(Me.Detail.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lblDKEI17 = CType(Me.Detail.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lblKOSU13 = CType(Me.Detail.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lblKOSU01 = CType(Me.Detail.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lblKOSU07 = CType(Me.Detail.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lblITENPO = CType(Me.Detail.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lblNameT = CType(Me.Detail.Controls(39), DataDynamics.ActiveReports.Label)
        ' GrpFSUB holds 39 controls: 36 subtotal text boxes, Line2, Label2 and lblTNAME. Here too
        ' the box order does not follow the cell numbers.
        Me.txtSDKEI01 = CType(Me.GrpFSUB.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU02 = CType(Me.GrpFSUB.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI02 = CType(Me.GrpFSUB.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU03 = CType(Me.GrpFSUB.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI03 = CType(Me.GrpFSUB.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU04 = CType(Me.GrpFSUB.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI04 = CType(Me.GrpFSUB.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU05 = CType(Me.GrpFSUB.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI05 = CType(Me.GrpFSUB.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU06 = CType(Me.GrpFSUB.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI06 = CType(Me.GrpFSUB.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI07 = CType(Me.GrpFSUB.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU08 = CType(Me.GrpFSUB.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI08 = CType(Me.GrpFSUB.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU09 = CType(Me.GrpFSUB.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI09 = CType(Me.GrpFSUB.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU10 = CType(Me.GrpFSUB.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI10 = CType(Me.GrpFSUB.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU11 = CType(Me.GrpFSUB.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI11 = CType(Me.GrpFSUB.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU12 = CType(Me.GrpFSUB.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI12 = CType(Me.GrpFSUB.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI13 = CType(Me.GrpFSUB.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU14 = CType(Me.GrpFSUB.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI14 = CType(Me.GrpFSUB.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU15 = CType(Me.GrpFSUB.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI15 = CType(Me.GrpFSUB.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU16 = CType(Me.GrpFSUB.Controls(27), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI16 = CType(Me.GrpFSUB.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU17 = CType(Me.GrpFSUB.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI17 = CType(Me.GrpFSUB.Controls(30), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU18 = CType(Me.GrpFSUB.Controls(31), DataDynamics.ActiveReports.TextBox)
        Me.txtSDKEI18 = CType(Me.GrpFSUB.Controls(32), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU13 = CType(Me.GrpFSUB.Controls(33), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU01 = CType(Me.GrpFSUB.Controls(34), DataDynamics.ActiveReports.TextBox)
        Me.txtSKOSU07 = CType(Me.GrpFSUB.Controls(35), DataDynamics.ActiveReports.TextBox)
        Me.Line2 = CType(Me.GrpFSUB.Controls(36), DataDynamics.ActiveReports.Line)
        Me.Label2 = CType(Me.GrpFSUB.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lblTNAME = CType(Me.GrpFSUB.Controls(38), DataDynamics.ActiveReports.Label)
        ' GrpFKey holds 38 controls: 36 text boxes plus Line and Label, which sit at indexes 1 and
        ' 2, between txtDKEI01 and txtKOSU02.
        Me.txtDKEI01 = CType(Me.GrpFKey.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Line = CType(Me.GrpFKey.Controls(1), DataDynamics.ActiveReports.Line)
        Me.Label = CType(Me.GrpFKey.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtKOSU02 = CType(Me.GrpFKey.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI02 = CType(Me.GrpFKey.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU03 = CType(Me.GrpFKey.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI03 = CType(Me.GrpFKey.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU04 = CType(Me.GrpFKey.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI04 = CType(Me.GrpFKey.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU05 = CType(Me.GrpFKey.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI05 = CType(Me.GrpFKey.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU06 = CType(Me.GrpFKey.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI06 = CType(Me.GrpFKey.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI07 = CType(Me.GrpFKey.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU08 = CType(Me.GrpFKey.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI08 = CType(Me.GrpFKey.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU09 = CType(Me.GrpFKey.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI09 = CType(Me.GrpFKey.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU10 = CType(Me.GrpFKey.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI10 = CType(Me.GrpFKey.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU11 = CType(Me.GrpFKey.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI11 = CType(Me.GrpFKey.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU12 = CType(Me.GrpFKey.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI12 = CType(Me.GrpFKey.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI13 = CType(Me.GrpFKey.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU14 = CType(Me.GrpFKey.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI14 = CType(Me.GrpFKey.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU15 = CType(Me.GrpFKey.Controls(27), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI15 = CType(Me.GrpFKey.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU16 = CType(Me.GrpFKey.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI16 = CType(Me.GrpFKey.Controls(30), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU17 = CType(Me.GrpFKey.Controls(31), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI17 = CType(Me.GrpFKey.Controls(32), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU18 = CType(Me.GrpFKey.Controls(33), DataDynamics.ActiveReports.TextBox)
        Me.txtDKEI18 = CType(Me.GrpFKey.Controls(34), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU13 = CType(Me.GrpFKey.Controls(35), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU01 = CType(Me.GrpFKey.Controls(36), DataDynamics.ActiveReports.TextBox)
        Me.txtKOSU07 = CType(Me.GrpFKey.Controls(37), DataDynamics.ActiveReports.TextBox)
    End Sub
#End Region

    ''' <summary>
    ''' All control fields below stay Nothing until InitializeReport assigns them from the loaded
    ''' layout.
    ''' </summary>
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private lblBUSYO As DataDynamics.ActiveReports.Label
    Private lblBUSYOCD As DataDynamics.ActiveReports.Label
    Private lblBUSYONM As DataDynamics.ActiveReports.Label
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private lbl13 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' The sending store caption, code and name labels. lblTenpoCD is the one FetchData hides on
    ''' all-store total rows.
    ''' </summary>
    Private lblTENPO As DataDynamics.ActiveReports.Label
    Private lblTenpoCD As DataDynamics.ActiveReports.Label
    Private lblTENPONM As DataDynamics.ActiveReports.Label
    Private lblH007 As DataDynamics.ActiveReports.Label
    Private lblH008 As DataDynamics.ActiveReports.Label
    Private lblH009 As DataDynamics.ActiveReports.Label
    Private lblH010 As DataDynamics.ActiveReports.Label
    Private lblH011 As DataDynamics.ActiveReports.Label
    Private lblH012 As DataDynamics.ActiveReports.Label
    Private lblH013 As DataDynamics.ActiveReports.Label
    Private lblH014 As DataDynamics.ActiveReports.Label
    Private lblH003 As DataDynamics.ActiveReports.Label
    Private lblH001 As DataDynamics.ActiveReports.Label
    Private lblH015 As DataDynamics.ActiveReports.Label
    Private lblH006 As DataDynamics.ActiveReports.Label
    Private lblH005 As DataDynamics.ActiveReports.Label
    Private lblH004 As DataDynamics.ActiveReports.Label
    Private lblH002 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Category caption labels, one per cell. sub検索条件設定処理 clears all eighteen, then fills the first
    ''' gdtbSub.Rows.Count of them and the total cell.
    ''' </summary>
    Private lblH01 As DataDynamics.ActiveReports.Label
    Private lblH02 As DataDynamics.ActiveReports.Label
    Private lblH03 As DataDynamics.ActiveReports.Label
    Private lblH04 As DataDynamics.ActiveReports.Label
    Private lblH05 As DataDynamics.ActiveReports.Label
    Private lblH06 As DataDynamics.ActiveReports.Label
    Private lblH07 As DataDynamics.ActiveReports.Label
    Private lblH08 As DataDynamics.ActiveReports.Label
    Private lblH09 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Detail cells: one quantity label and one amount label for each category cell. sub検索条件設定処理
    ''' shows or hides them together with the header and footer controls of the same number.
    ''' </summary>
    Private lblDKEI01 As DataDynamics.ActiveReports.Label
    Private lblKOSU02 As DataDynamics.ActiveReports.Label
    Private lblDKEI02 As DataDynamics.ActiveReports.Label
    Private lblKOSU03 As DataDynamics.ActiveReports.Label
    Private lblDKEI03 As DataDynamics.ActiveReports.Label
    Private lblKOSU04 As DataDynamics.ActiveReports.Label
    Private lblDKEI04 As DataDynamics.ActiveReports.Label
    Private lblKOSU06 As DataDynamics.ActiveReports.Label
    Private lblDKEI06 As DataDynamics.ActiveReports.Label
    Private lblKOSU05 As DataDynamics.ActiveReports.Label
    Private lblDKEI05 As DataDynamics.ActiveReports.Label
    Private lblNameB As DataDynamics.ActiveReports.Label
    Private lblIBUSYO As DataDynamics.ActiveReports.Label
    Private lblDKEI07 As DataDynamics.ActiveReports.Label
    Private lblKOSU08 As DataDynamics.ActiveReports.Label
    Private lblDKEI08 As DataDynamics.ActiveReports.Label
    Private lblKOSU09 As DataDynamics.ActiveReports.Label
    Private lblDKEI09 As DataDynamics.ActiveReports.Label
    Private lblKOSU10 As DataDynamics.ActiveReports.Label
    Private lblDKEI10 As DataDynamics.ActiveReports.Label
    Private lblKOSU12 As DataDynamics.ActiveReports.Label
    Private lblDKEI12 As DataDynamics.ActiveReports.Label
    Private lblKOSU11 As DataDynamics.ActiveReports.Label
    Private lblDKEI11 As DataDynamics.ActiveReports.Label
    Private lblDKEI13 As DataDynamics.ActiveReports.Label
    Private lblKOSU14 As DataDynamics.ActiveReports.Label
    Private lblDKEI14 As DataDynamics.ActiveReports.Label
    Private lblKOSU15 As DataDynamics.ActiveReports.Label
    Private lblDKEI15 As DataDynamics.ActiveReports.Label
    Private lblKOSU16 As DataDynamics.ActiveReports.Label
    Private lblDKEI16 As DataDynamics.ActiveReports.Label
    Private lblKOSU18 As DataDynamics.ActiveReports.Label
    Private lblDKEI18 As DataDynamics.ActiveReports.Label
    Private lblKOSU17 As DataDynamics.ActiveReports.Label
    Private lblDKEI17 As DataDynamics.ActiveReports.Label
    Private lblKOSU13 As DataDynamics.ActiveReports.Label
    Private lblKOSU01 As DataDynamics.ActiveReports.Label
    Private lblKOSU07 As DataDynamics.ActiveReports.Label
    Private lblITENPO As DataDynamics.ActiveReports.Label
    Private lblNameT As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Inner-group footer boxes, shown and hidden in step with the detail cells of the same number.
    ''' </summary>
    Private txtSDKEI01 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU02 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI02 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU03 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI03 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU04 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI04 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU05 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI05 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU06 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI06 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI07 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU08 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI08 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU09 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI09 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU10 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI10 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU11 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI11 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU12 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI12 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI13 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU14 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI14 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU15 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI15 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU16 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI16 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU17 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI17 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU18 As DataDynamics.ActiveReports.TextBox
    Private txtSDKEI18 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU13 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU01 As DataDynamics.ActiveReports.TextBox
    Private txtSKOSU07 As DataDynamics.ActiveReports.TextBox
    Private Line2 As DataDynamics.ActiveReports.Line
    Private Label2 As DataDynamics.ActiveReports.Label
    Private lblTNAME As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Outer-group footer boxes, also shown and hidden by cell number together with the detail and
    ''' inner-footer cells.
    ''' </summary>
    Private txtDKEI01 As DataDynamics.ActiveReports.TextBox
    Private Line As DataDynamics.ActiveReports.Line
    Private Label As DataDynamics.ActiveReports.Label
    Private txtKOSU02 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI02 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU03 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI03 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU04 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI04 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU05 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI05 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU06 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI06 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI07 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU08 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI08 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU09 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI09 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU10 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI10 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU11 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI11 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU12 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI12 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI13 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU14 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI14 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU15 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI15 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU16 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI16 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU17 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI17 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU18 As DataDynamics.ActiveReports.TextBox
    Private txtDKEI18 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU13 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU01 As DataDynamics.ActiveReports.TextBox
    Private txtKOSU07 As DataDynamics.ActiveReports.TextBox

    ''' <summary>
    ''' Fills the group header with the search conditions in screen order, the radio-box choices and
    ''' the column captions. It then shows only as many category cells as gdtbSub has rows and sizes
    ''' the sections to one, two or three lines.
    ''' </summary>
    Private Sub sub検索条件設定処理()
        ' Holds one row for each search condition to be printed. It exists only for the duration
        ' of this method.
        Dim dtbTitle_New As New DataTable
        Dim dtbsort As DataTable
        ' The sort expression names the POSY column, which is typed Integer, so positions sort
        ' numerically: 9 comes before 10, not after it as in a text sort.
        Dim strSORT As String = " POSY "
        Dim I As Integer
        Dim J As Integer
        Dim intJ As Integer
        Dim dtrow As DataRow
        Dim dr As DataRowView
        Dim strSubTotalName As String

        ' The table is new, so the Columns.Add calls in subdtbTitle_New_Set cannot meet an
        ' existing column of the same name. Calling it twice on one table would fail on the
        ' duplicate names.
        Call subdtbTitle_New_Set(dtbTitle_New)

        ' -1 stands for "no rows". Sub検索条件格納 adds one to intJ before every Rows.Add, so intJ
        ' always ends as the row count minus one.
        intJ = -1
        Call Sub検索条件格納(dtbTitle_New, intJ)

        ' Sort orders only the view, not the table. The rows are copied in view order into a
        ' clone, so that Rows(I) in Sub検索条件設定 sees them in ascending POSY.
        With dtbTitle_New.DefaultView
            ' Clone copies the columns and their default values but no rows, so dtbsort starts
            ' empty with the same schema.
            dtbsort = dtbTitle_New.Clone

            .Sort = strSORT
            ' Enumerating the DefaultView yields DataRowView items in sorted order, and dr.Row
            ' gives back the underlying table row for each one.
            For Each dr In dtbTitle_New.DefaultView
                ' ImportRow copies each row's values, including the defaults applied when the row
                ' was created, so TO and TOFLAG are never DBNull in the copy.
                dtbsort.ImportRow(dr.Row)
            Next
            ' The unsorted rows are dropped and the sorted copy takes their place. intJ still
            ' matches, because the copy holds the same number of rows.
            dtbTitle_New.Clear()
            dtbTitle_New = dtbsort
        End With

        ' intJ goes in as the last row index. Sub検索条件設定 reads rows 0 to intJ of the sorted copy.
        Call Sub検索条件設定(dtbTitle_New, intJ)

        ' Only the local reference is dropped. The labels already hold the text copied from the
        ' table.
        dtbTitle_New = Nothing

        '******************************************************************
        'ラジオボックス表示
        '******************************************************************
        I = 2
        ' Radio group 2 fills lbl11, group 1 fills lbl12 and group 3 fills lbl13. A type outside 1
        ' to 8 makes the label visible but leaves its text as the layout file set it.
        If gudtラジオボックス項目Data(I).mintFlag = 1 Then
            ' Only a flag of 1 turns the label on. With any other flag the label keeps the
            ' visibility the layout gave it.
            Me.lbl11.Visible = True
            ' The radio type picks one of the eight check names, which follows the group name
            ' after two spaces. For example, type 3 prints mstrGbxNm, two spaces, then mstrchkNm3.
            Select Case gintRbn2_Type
                Case 1
                    Me.lbl11.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm1
                Case 2
                    Me.lbl11.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm2
                Case 3
                    Me.lbl11.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm3
                Case 4
                    Me.lbl11.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm4
                Case 5
                    Me.lbl11.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm5
                Case 6
                    Me.lbl11.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm6
                Case 7
                    Me.lbl11.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm7
                Case 8
                    Me.lbl11.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm8
            End Select
        End If
        I = 1
        ' Group 1 uses gintRbn1_Type and writes to lbl12, by the same rule as group 2.
        If gudtラジオボックス項目Data(I).mintFlag = 1 Then
            Me.lbl12.Visible = True
            Select Case gintRbn1_Type
                Case 1
                    Me.lbl12.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm1
                Case 2
                    Me.lbl12.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm2
                Case 3
                    Me.lbl12.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm3
                Case 4
                    Me.lbl12.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm4
                Case 5
                    Me.lbl12.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm5
                Case 6
                    Me.lbl12.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm6
                Case 7
                    Me.lbl12.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm7
                Case 8
                    Me.lbl12.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm8
            End Select
        End If

        I = 3
        ' Group 3 uses gintRbn3_Type and writes to lbl13, again by the same rule.
        If gudtラジオボックス項目Data(I).mintFlag = 1 Then
            Me.lbl13.Visible = True
            Select Case gintRbn3_Type
                Case 1
                    Me.lbl13.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm1
                Case 2
                    Me.lbl13.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm2
                Case 3
                    Me.lbl13.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm3
                Case 4
                    Me.lbl13.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm4
                Case 5
                    Me.lbl13.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm5
                Case 6
                    Me.lbl13.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm6
                Case 7
                    Me.lbl13.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm7
                Case 8
                    Me.lbl13.Text = gudtラジオボックス項目Data(I).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(I).mstrchkNm8
            End Select
        End If
        '******************************************************************


        ''******************************************************************
        ''キーヘッダー （店）
        ''******************************************************************
        I = 2
        ' Header entry 2 is the same entry Detail_Format uses for its bookmark captions, so the
        ' column heads and the bookmarks name the same items.
        Me.lblTENPO.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm1
        ' lblBUSYO takes header name 3, the same caption Detail_Format puts before the sending
        ' department code.
        Me.lblBUSYO.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm3
        ' Names 8 and 9 caption the receiving store and department columns. Detail_Format uses the
        ' same two names in the last two parts of the bookmark.
        Me.lblH001.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm8
        Me.lblH002.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm9
        ' Only the first name is trimmed, so no padding sits before the slash.
        Me.lblH003.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm2.Trim & "/" & gudt帳票ヘッダー項目Data(I).mstrHeaderNm4
        Me.lblH004.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm5
        Me.lblH005.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm6
        ' The labels H004 to H015 alternate between header names 5 and 6.
        Me.lblH006.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm5
        Me.lblH007.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm6
        Me.lblH008.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm5
        Me.lblH009.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm6
        Me.lblH010.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm5
        Me.lblH011.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm6
        Me.lblH012.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm5
        Me.lblH013.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm6
        Me.lblH014.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm5
        Me.lblH015.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm6
        ''******************************************************************
        ''クロスのVisible = FALSE へ変更
        For J = 1 To 18
            ' All 18 cells are hidden and their captions cleared first, so no cell beyond the
            ' category count shows whatever the layout file gave it.
            strSubTotalName = "lblH" & Format(J, "00")
            ' Controls are found by name here, so J = 7 uses the key lblH07. These names must
            ' match the layout, independently of the index order used in InitializeReport.
            CType(Me.GrpHKey.Controls(strSubTotalName), DataDynamics.ActiveReports.Label).Visible = False
            CType(Me.GrpHKey.Controls(strSubTotalName), DataDynamics.ActiveReports.Label).Text = ""

            ' The detail, inner-footer and outer-footer cells with the same J are hidden together,
            ' so each cell number is shown or hidden as a whole column.
            strSubTotalName = "lblKOSU" & Format(J, "00")
            CType(Me.Detail.Controls(strSubTotalName), DataDynamics.ActiveReports.Label).Visible = False
            strSubTotalName = "lblDKEI" & Format(J, "00")
            CType(Me.Detail.Controls(strSubTotalName), DataDynamics.ActiveReports.Label).Visible = False

            strSubTotalName = "txtSKOSU" & Format(J, "00")
            CType(Me.GrpFSUB.Controls(strSubTotalName), DataDynamics.ActiveReports.TextBox).Visible = False
            strSubTotalName = "txtSDKEI" & Format(J, "00")
            CType(Me.GrpFSUB.Controls(strSubTotalName), DataDynamics.ActiveReports.TextBox).Visible = False

            strSubTotalName = "txtKOSU" & Format(J, "00")
            CType(Me.GrpFKey.Controls(strSubTotalName), DataDynamics.ActiveReports.TextBox).Visible = False
            strSubTotalName = "txtDKEI" & Format(J, "00")
            CType(Me.GrpFKey.Controls(strSubTotalName), DataDynamics.ActiveReports.TextBox).Visible = False
            ''******************************************************************
        Next
        ' Category J in gdtbSub takes cell J in the header, the detail and both footers, and its
        ' header caption comes from the NAME column. Because the total takes cell 6, 12 or 18,
        ' there can be at most 17 categories. An 18th would be shown in cell 18 and then
        ' overwritten by the total.
        For J = 1 To gdtbSub.Rows.Count
            ' Category J sits at row J - 1 because DataTable rows count from 0 while cells count
            ' from 01. The first category row fills cell 01.
            dtrow = gdtbSub.Rows(J - 1)

            ' The same J builds every control name. Category 3 writes its NAME into lblH03 and
            ' shows lblKOSU03, lblDKEI03, txtSKOSU03, txtSDKEI03, txtKOSU03 and txtDKEI03.
            strSubTotalName = "lblH" & Format(J, "00")
            CType(Me.GrpHKey.Controls(strSubTotalName), DataDynamics.ActiveReports.Label).Visible = True
            ' CStr on a DBNull NAME throws InvalidCastException, so every gdtbSub row needs a
            ' name.
            CType(Me.GrpHKey.Controls(strSubTotalName), DataDynamics.ActiveReports.Label).Text = CStr(dtrow.Item("NAME"))

            ' Only visibility is set for the data cells. Their values come from FetchData, which
            ' copies all 17 columns whatever the category count.
            strSubTotalName = "lblKOSU" & Format(J, "00")
            CType(Me.Detail.Controls(strSubTotalName), DataDynamics.ActiveReports.Label).Visible = True
            strSubTotalName = "lblDKEI" & Format(J, "00")
            CType(Me.Detail.Controls(strSubTotalName), DataDynamics.ActiveReports.Label).Visible = True


            strSubTotalName = "txtSKOSU" & Format(J, "00")
            CType(Me.GrpFSUB.Controls(strSubTotalName), DataDynamics.ActiveReports.TextBox).Visible = True
            strSubTotalName = "txtSDKEI" & Format(J, "00")
            CType(Me.GrpFSUB.Controls(strSubTotalName), DataDynamics.ActiveReports.TextBox).Visible = True

            strSubTotalName = "txtKOSU" & Format(J, "00")
            CType(Me.GrpFKey.Controls(strSubTotalName), DataDynamics.ActiveReports.TextBox).Visible = True
            strSubTotalName = "txtDKEI" & Format(J, "00")
            CType(Me.GrpFKey.Controls(strSubTotalName), DataDynamics.ActiveReports.TextBox).Visible = True
            ''******************************************************************
        Next

        ''******************************************************************
        Select Case intSubMax
            ' There are three layouts: one, two or three lines of six cells. Each extra line adds
            ' 0.157 to the key header, the detail and both footers; the detail, for example, is
            ' 0.178, 0.335 or 0.492. Line1 always sits 0.035 above the bottom of GrpHKey (1.061 -
            ' 1.026, 1.218 - 1.183, 1.375 - 1.34).
            Case 1 To 5
                Me.lblH06.Visible = True
                Me.lblH06.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm7
                ' The total cells are shown after the category loop has run, so they are visible
                ' even though that loop only reaches the cells up to the category count.
                Me.lblKOSU06.Visible = True
                Me.lblDKEI06.Visible = True
                Me.txtSKOSU06.Visible = True
                Me.txtSDKEI06.Visible = True
                Me.txtKOSU06.Visible = True
                Me.txtDKEI06.Visible = True

                ' Giving Y1 and Y2 the same value keeps Line1 horizontal.
                Me.Line1.Y1 = 1.026
                Me.Line1.Y2 = 1.026
                Me.GrpHKey.Height = 1.061
                Me.Detail.Height = 0.178
                ' In each layout both footers share one height, 0.059 more than the detail: 0.237
                ' against 0.178, 0.394 against 0.335, and 0.551 against 0.492.
                Me.GrpFSUB.Height = 0.237
                Me.GrpFKey.Height = 0.237

            Case 6 To 11
                ' Same steps as the first case, with cell 12 as the total cell and two lines of
                ' cells.
                Me.lblH12.Visible = True
                Me.lblH12.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm7
                Me.lblKOSU12.Visible = True
                Me.lblKOSU12.Visible = True
                Me.lblDKEI12.Visible = True
                Me.txtSKOSU12.Visible = True
                Me.txtSDKEI12.Visible = True
                Me.txtKOSU12.Visible = True
                Me.txtDKEI12.Visible = True

                Me.Line1.Y1 = 1.183
                Me.Line1.Y2 = 1.183
                Me.GrpHKey.Height = 1.218
                Me.Detail.Height = 0.335
                Me.GrpFSUB.Height = 0.394
                Me.GrpFKey.Height = 0.394

            ' Reached for 0 categories and for 12 or more. It gives the three-line layout, with
            ' the total in cell 18.
            Case Else
                Me.lblH18.Visible = True
                Me.lblH18.Text = gudt帳票ヘッダー項目Data(I).mstrHeaderNm7
                Me.lblKOSU18.Visible = True
                Me.lblDKEI18.Visible = True
                Me.txtSKOSU18.Visible = True
                Me.txtSDKEI18.Visible = True
                Me.txtKOSU18.Visible = True
                Me.txtDKEI18.Visible = True

                Me.Line1.Y1 = 1.34
                Me.Line1.Y2 = 1.34
                Me.GrpHKey.Height = 1.375
                Me.Detail.Height = 0.492
                Me.GrpFSUB.Height = 0.551
                Me.GrpFKey.Height = 0.551
        End Select
        ''******************************************************************

    End Sub

    ''' <summary>
    ''' Defines the condition table: display name, screen position used for sorting, From and To
    ''' texts, and whether the To side is printed.
    ''' </summary>
    Private Sub subdtbTitle_New_Set(ByRef dtbtitle As DataTable)
        ' Clear removes rows only, not columns, so the Columns.Add calls that follow would collide
        ' with any column already present.
        dtbtitle.Clear()
        dtbtitle.Columns.Add("NAME", GetType(String))
        ' POSY is the only sort key. Rows that share a POSY, such as the two possible store rows,
        ' end up next to each other.
        dtbtitle.Columns.Add("POSY", GetType(Integer))
        ' FROM and TO hold the form's text exactly as typed. No value is parsed or checked here.
        dtbtitle.Columns.Add("FROM", GetType(String))
        ' The column is named "To", but the rows are written as "TO". DataColumnCollection falls
        ' back to a case-insensitive match when there is no exact one, so both names reach this
        ' column.
        dtbtitle.Columns.Add("To", GetType(String))
        dtbtitle.Columns.Add("TOFLAG", GetType(Integer))
        ' These defaults let rows that never set TO or TOFLAG still pass the CStr and CInt calls
        ' in Sub検索条件設定.
        dtbtitle.Columns("NAME").DefaultValue = ""
        dtbtitle.Columns("POSY").DefaultValue = 0
        dtbtitle.Columns("FROM").DefaultValue = ""
        dtbtitle.Columns("To").DefaultValue = ""
        dtbtitle.Columns("TOFLAG").DefaultValue = 0

    End Sub

    ''' <summary>
    ''' Walks the 23 print-range items and adds one row for each condition shown on the form. Each
    ''' row holds the item's screen position, its name with asterisks removed and the From/To text
    ''' taken from the form. intJ ends as the index of the last row added.
    ''' </summary>
    Private Sub Sub検索条件格納(ByRef dtbTitle As DataTable, ByRef intJ As Integer)
        Dim I As Integer
        Dim dtrow As DataRow

        ' Each Case reads gudt項目Data(I) for its own item, so every item number is tied to a fixed
        ' pair of From and To boxes on the form.
        For I = 1 To 23
            With gFrmプリント範囲
                Select Case I
                    Case 1
                        ' The store row is added when the item is enabled or when a single
                        ' processing store is set, so a chosen store always appears among the
                        ' conditions.
                        If .gudt項目Data(I).mintFlag = 1 Or gintIni処理店舗 <> 99999 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            ' Replace removes every asterisk, wherever it appears in the item
                            ' name: A*B* becomes AB.
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")

                            dtrow.Item("FROM") = gFrmプリント範囲.txt店舗From.Text

                            ' With a single processing store (anything other than 99999), TO and
                            ' TOFLAG keep their defaults, so the header prints only the From
                            ' store.
                            If gintIni処理店舗 = 99999 Then
                                dtrow.Item("TO") = gFrmプリント範囲.txt店舗To.Text
                                ' mintToTxtFlag becomes TOFLAG. In Sub検索条件設定, TOFLAG decides
                                ' whether the To text is printed.
                                dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            End If

                            dtbTitle.Rows.Add(dtrow)
                        End If

                        ' This check is independent of the block above. A flag of 10 or 11 together
                        ' with a processing store other than 99999 adds two store rows with the same
                        ' POSY.
                        If (.gudt項目Data(I).mintFlag = 10 Or .gudt項目Data(I).mintFlag = 11) Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            ' Free-choice rows have no range, so a TOFLAG of 0 keeps the To side
                            ' hidden.
                            dtrow.Item("FROM") = "自由選択"
                            dtrow.Item("TO") = ""
                            dtrow.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 2
                        ' Whether the year-month row is added depends on the form's label being
                        ' visible, not on the item flag.
                        If gFrmプリント範囲.lbl年月.Visible = True Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            ' The From text, the To text and the flag are all copied, so this row
                            ' prints as a range when the flag is 1.
                            dtrow.Item("FROM") = gFrmプリント範囲.txt年月From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt年月To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 3
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txt日付From.Text
                            ' When the To box is not visible, only the From date is printed and
                            ' TOFLAG stays at its default of 0.
                            If gFrmプリント範囲.txt日付To.Visible = True Then
                                dtrow.Item("TO") = gFrmプリント範囲.txt日付To.Text
                                dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            End If
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 4
                        ' Item 4 and the other plain items (5, 9 to 18 and 20 to 23) follow one
                        ' pattern. A flag of 1 adds a row with the From and To texts of the item's
                        ' own form boxes and its To flag, and any other flag adds nothing.
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txt大分類From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt大分類To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 5
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txt分類From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt分類To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 6
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txt部門From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt部門To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                        ' A flag of 10 or 11 adds a "自由選択" row with no range instead of the range
                        ' row. The flag holds one value, so an item gets only one of the two rows.
                        If (.gudt項目Data(I).mintFlag = 10 Or .gudt項目Data(I).mintFlag = 11) Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = "自由選択"
                            dtrow.Item("TO") = ""
                            dtrow.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 7
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            ' Item 7 can get either a range row or a free-choice row. As with item
                            ' 6, the single flag value decides which.
                            dtrow.Item("FROM") = gFrmプリント範囲.txt仕入先From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt仕入先To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                        If (.gudt項目Data(I).mintFlag = 10 Or .gudt項目Data(I).mintFlag = 11) Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = "自由選択"
                            dtrow.Item("TO") = ""
                            dtrow.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 8
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            ' Item 8 follows the same two-way rule as items 6 and 7.
                            dtrow.Item("FROM") = gFrmプリント範囲.txtメーカーFrom.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txtメーカーTo.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                        If .gudt項目Data(I).mintFlag = 10 Or .gudt項目Data(I).mintFlag = 11 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = "自由選択"
                            dtrow.Item("TO") = ""
                            dtrow.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 9
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            ' Items 9 to 18 have no free-choice block, so a flag of 10 or 11 on
                            ' them adds no row at all.
                            dtrow.Item("FROM") = gFrmプリント範囲.txt商品From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt商品To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 10
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txt得意先From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt得意先To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 11
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txt担当者From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt担当者To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 12
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txtクラスFrom.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txtクラスTo.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 13
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txt委託From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt委託To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 14
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txtレポートFrom.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txtレポートTo.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 15
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txtレジFrom.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txtレジTo.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 16
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txt品番From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt品番to.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 17
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txtカラーFrom.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txtカラーTo.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 18
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txtサイズFrom.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txtサイズTo.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 19
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            ' Item 19 is the last item with a free-choice block below its range
                            ' block.
                            dtrow.Item("FROM") = gFrmプリント範囲.txt季節From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt季節To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                        If (.gudt項目Data(I).mintFlag = 10 Or .gudt項目Data(I).mintFlag = 11) Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = "自由選択"
                            dtrow.Item("TO") = ""
                            dtrow.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 20
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            ' Items 20 to 23 each have their own pair of From and To boxes.
                            ' Nothing else sets them apart in this method.
                            dtrow.Item("FROM") = gFrmプリント範囲.txt年月日From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt年月日To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 21
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txt年月日２From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt年月日２To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 22
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txt年月日３From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt年月日３To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If

                    Case 23
                        If .gudt項目Data(I).mintFlag = 1 Then
                            intJ = intJ + 1
                            dtrow = dtbTitle.NewRow
                            dtrow.Item("POSY") = .gudt項目Data(I).mintPosY
                            dtrow.Item("NAME") = Replace(.gudt項目Data(I).mstrName, "*", "")
                            dtrow.Item("FROM") = gFrmプリント範囲.txt年月日４From.Text
                            dtrow.Item("TO") = gFrmプリント範囲.txt年月日４To.Text
                            dtrow.Item("TOFLAG") = .gudt項目Data(I).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrow)
                        End If
                End Select
            End With
        Next

    End Sub

    ''' <summary>
    ''' Copies the sorted conditions into the ten label slots of the key header, in row order.
    ''' </summary>
    Private Sub Sub検索条件設定(ByVal dtbTitle As DataTable, ByVal intmax As Integer)

        Dim I As Integer
        Dim dtrow As DataRow
        ' intmax is the last row index, not the count. It is -1 when no condition was stored, and
        ' the loop then runs zero times.
        For I = 0 To intmax
            ' Because intmax equals the row count minus one, Rows(I) stays inside the table for
            ' every I.
            dtrow = dtbTitle.Rows(I)

            ' There are only ten slots, lbl1 to lbl10. Rows after index 9 fall through this Select
            ' and are not printed. Rows arrive sorted by POSY, so the condition with the smallest
            ' POSY takes lbl1.
            Select Case I
                Case 0
                    ' The separator and the To label are shown only when TOFLAG is 1. Any other
                    ' value prints the condition as its From value alone.
                    If CInt(dtrow.Item("TOFLAG")) = 1 Then
                        ' When TOFLAG is not 1, these two labels are not touched here, so they
                        ' keep the layout's visibility.
                        Me.lbl1Kara.Visible = True
                        Me.lbl1To.Visible = True
                        Me.lbl1To.Text = CStr(dtrow.Item("TO"))
                    End If
                    ' The name and From labels are always shown for a stored condition. Slots
                    ' beyond the last stored condition are left as the layout file set them.
                    Me.lbl1.Visible = True
                    Me.lbl1From.Visible = True
                    ' Every stored row sets NAME and FROM explicitly, so these CStr calls receive
                    ' strings.
                    Me.lbl1.Text = CStr(dtrow.Item("NAME"))
                    Me.lbl1From.Text = CStr(dtrow.Item("FROM"))
                ' The second condition by POSY fills the lbl2 set. Each later Case repeats the
                ' same steps for the next slot.
                Case 1
                    If CInt(dtrow.Item("TOFLAG")) = 1 Then
                        Me.lbl2Kara.Visible = True
                        Me.lbl2To.Visible = True
                        Me.lbl2To.Text = CStr(dtrow.Item("TO"))
                    End If
                    Me.lbl2.Visible = True
                    Me.lbl2From.Visible = True
                    Me.lbl2.Text = CStr(dtrow.Item("NAME"))
                    Me.lbl2From.Text = CStr(dtrow.Item("FROM"))
                Case 2
                    If CInt(dtrow.Item("TOFLAG")) = 1 Then
                        Me.lbl3Kara.Visible = True
                        Me.lbl3To.Visible = True
                        Me.lbl3To.Text = CStr(dtrow.Item("TO"))
                    End If
                    Me.lbl3.Visible = True
                    Me.lbl3From.Visible = True
                    Me.lbl3.Text = CStr(dtrow.Item("NAME"))
                    Me.lbl3From.Text = CStr(dtrow.Item("FROM"))
                Case 3
                    If CInt(dtrow.Item("TOFLAG")) = 1 Then
                        Me.lbl4Kara.Visible = True
                        Me.lbl4To.Visible = True
                        Me.lbl4To.Text = CStr(dtrow.Item("TO"))
                    End If
                    Me.lbl4.Visible = True
                    Me.lbl4From.Visible = True
                    Me.lbl4.Text = CStr(dtrow.Item("NAME"))
                    Me.lbl4From.Text = CStr(dtrow.Item("FROM"))
                Case 4
                    If CInt(dtrow.Item("TOFLAG")) = 1 Then
                        Me.lbl5Kara.Visible = True
                        Me.lbl5To.Visible = True
                        Me.lbl5To.Text = CStr(dtrow.Item("TO"))
                    End If
                    Me.lbl5.Visible = True
                    Me.lbl5From.Visible = True
                    Me.lbl5.Text = CStr(dtrow.Item("NAME"))
                    Me.lbl5From.Text = CStr(dtrow.Item("FROM"))
                Case 5
                    If CInt(dtrow.Item("TOFLAG")) = 1 Then
                        Me.lbl6Kara.Visible = True
                        Me.lbl6To.Visible = True
                        Me.lbl6To.Text = CStr(dtrow.Item("TO"))
                    End If
                    Me.lbl6.Visible = True
                    Me.lbl6From.Visible = True
                    Me.lbl6.Text = CStr(dtrow.Item("NAME"))
                    Me.lbl6From.Text = CStr(dtrow.Item("FROM"))
                ' Slots 7 to 10 are filled only when at least seven conditions were stored, that
                ' is, when intmax is 6 or more.
                Case 6
                    If CInt(dtrow.Item("TOFLAG")) = 1 Then
                        Me.lbl7Kara.Visible = True
                        Me.lbl7To.Visible = True
                        Me.lbl7To.Text = CStr(dtrow.Item("TO"))
                    End If
                    Me.lbl7.Visible = True
                    Me.lbl7From.Visible = True
                    Me.lbl7.Text = CStr(dtrow.Item("NAME"))
                    Me.lbl7From.Text = CStr(dtrow.Item("FROM"))
                Case 7
                    If CInt(dtrow.Item("TOFLAG")) = 1 Then
                        Me.lbl8Kara.Visible = True
                        Me.lbl8To.Visible = True
                        Me.lbl8To.Text = CStr(dtrow.Item("TO"))
                    End If
                    Me.lbl8.Visible = True
                    Me.lbl8From.Visible = True
                    Me.lbl8.Text = CStr(dtrow.Item("NAME"))
                    Me.lbl8From.Text = CStr(dtrow.Item("FROM"))
                Case 8
                    If CInt(dtrow.Item("TOFLAG")) = 1 Then
                        Me.lbl9Kara.Visible = True
                        Me.lbl9To.Visible = True
                        Me.lbl9To.Text = CStr(dtrow.Item("TO"))
                    End If
                    Me.lbl9.Visible = True
                    Me.lbl9From.Visible = True
                    Me.lbl9.Text = CStr(dtrow.Item("NAME"))
                    Me.lbl9From.Text = CStr(dtrow.Item("FROM"))
                ' Slot 10 is reached only when intmax is 9 or more, that is, when at least ten
                ' conditions were stored.
                Case 9

                    If CInt(dtrow.Item("TOFLAG")) = 1 Then
                        Me.lbl10Kara.Visible = True
                        Me.lbl10To.Visible = True
                        Me.lbl10To.Text = CStr(dtrow.Item("TO"))
                    End If
                    Me.lbl10.Visible = True
                    Me.lbl10From.Visible = True
                    Me.lbl10.Text = CStr(dtrow.Item("NAME"))
                    Me.lbl10From.Text = CStr(dtrow.Item("FROM"))

            End Select
        Next

    End Sub
End Class
