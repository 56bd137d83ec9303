Imports System.Data.OracleClient

Namespace Global.Frmプリント範囲

    ''' <summary>
    ''' 条件入力画面: 呼出元が渡す定義（gudt項目Data 1-23、チェック 1-2、ラジオ 1-3）どおりに入力枠とグループを並べ、
    ''' 入力とファンクションキーをイベントで呼出元へ返す。Shift+F1（13 担当者）はこの画面で処理する。
    ''' </summary>
    Public Class mFrmプリント範囲
        Inherits Form

        ''' <summary>
        ''' Describes one input row. Indices 1-23 of gudt項目Data map to the fixed text boxes in
        ''' mtxtFrom/mtxtTo.
        ''' </summary>
        Public Structure 項目
            Public mstrName As String
            ''' <summary>
            ''' 0 hides the row and excludes it from checking. On rows 1, 6 and 7, a value of 10 or
            ''' 11 makes the row a free selection (see fncPick).
            ''' </summary>
            Public mintFlag As Integer
            Public mintKey As Integer
            Public mintPosX As Integer
            Public mintPosY As Integer
            ''' <summary>
            ''' Sets the tab order: the From box gets mintIndex*2 and the To box gets mintIndex*2+1.
            ''' </summary>
            Public mintIndex As Integer
            Public mintTabStop As Integer
            Public mintHome As Integer
            Public mintOrder As Integer
            ''' <summary>
            ''' 2 makes the row a date: it starts at today and is checked against fncDate_Fmt.
            ''' </summary>
            Public mintNoteFlag As Integer
            Public mstrNoteContents As String
            ''' <summary>
            ''' 1 shows the To box and the ～ label, except on row 3, which fncTo_On decides from a
            ''' radio button.
            ''' </summary>
            Public mintToTxtFlag As Integer
            ''' <summary>
            ''' mstrInitFrom and mstrInitTo are read only on row 16, whose values are text.
            ''' </summary>
            Public mstrInitFrom As String
            Public mstrInitTo As String
            ''' <summary>
            ''' For numeric and date rows, these values are both the initial text of the boxes and
            ''' the inclusive range that fncTxt_Chk accepts. For date rows they must be in digit
            ''' form, for example yyyyMMdd.
            ''' </summary>
            Public mlngInitFrom As Long
            Public mlngInitTo As Long
            ''' <summary>
            ''' Sets the box MaxLength. On date rows it is raised to at least the length of the date
            ''' format.
            ''' </summary>
            Public mintNnsMaxByte As Integer
            Public mintCopyFlag As Integer
            ''' <summary>
            ''' Shown on the message line when the row gets focus or is the first row in error.
            ''' </summary>
            Public mstrMemo1 As String
            Public mstrMemo2 As String
        End Structure

        ''' <summary>
        ''' Describes one group box with up to eight buttons, for both check groups and radio
        ''' groups. Load reads the fields by name through fncFld, so renaming a field makes GetField
        ''' return Nothing and the read fail at run time.
        ''' </summary>
        Public Structure チェックボックス項目
            ''' <summary>
            ''' Only a value of exactly 1 creates the group box.
            ''' </summary>
            Public mintFlag As Integer
            Public mstrGbxNm As String
            Public mintLocationX As Integer
            Public mintLocationY As Integer
            Public mintSizeWidth As Integer
            Public mintSizeHeight As Integer
            ''' <summary>
            ''' Button k is created only when its Flag is True. _X/_Y are relative to the group box,
            ''' and _Chk gives the initial check state.
            ''' </summary>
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

        ''' <summary>
        ''' Raised from Shown, once the form is first on screen.
        ''' </summary>
        Public Event Frmプリント範囲_ShownGo()
        Public Event Frmプリント範囲_Disp_New_Go()
        ''' <summary>
        ''' Carries a function key number from 1 to 24, except 13, which sub担当者_Input handles here.
        ''' </summary>
        Public Event Frmプリント範囲_Out(ByVal e As Integer)
        ''' <summary>
        ''' The text-box events carry the row number 1-23, taken from the box's Tag.
        ''' </summary>
        Public Event Frmプリント範囲_TxtIn(ByVal e As Integer)
        Public Event Frmプリント範囲_Lost(ByVal e As Integer)
        Public Event Frmプリント範囲_Got(ByVal e As Integer)
        Public Event Frmプリント範囲_Txtchg(ByVal e As Integer)
        ''' <summary>
        ''' The group events carry the button number 1-8 within the group, taken from Tag Mod 10.
        ''' </summary>
        Public Event Frmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk1Chg(ByVal e As Integer)
        Public Event Frmプリント範囲_Chk2chg(ByVal e As Integer)

        ''' <summary>
        ''' Must be assigned before Load, which queries through it. The free-selection lists also
        ''' use it.
        ''' </summary>
        Public mcnnMate As OracleConnection
        Public gobjCommDB As clsCommDB.mclsCommDB
        Public mstr画面定義_File As String
        Public gudtCommandData() As Command項目
        ''' <summary>
        ''' Load reads indices 1-2 of the check array and 1-3 of the radio array, so both arrays
        ''' must cover those indices.
        ''' </summary>
        Public gudtチェックボックス項目Data() As チェックボックス項目
        Public gudtラジオボックス項目Data() As チェックボックス項目
        ''' <summary>
        ''' Load reads indices 1 to 23, so the array must be sized and filled before the form loads.
        ''' </summary>
        Public gudt項目Data() As 項目
        ''' <summary>
        ''' Index i enables key i from 1 to 24, both for the keyboard and for panel clicks; index 0
        ''' is never read.
        ''' </summary>
        Public Fkey(24) As Boolean
        Public mblnChk_Cancel As Boolean
        ''' <summary>
        ''' Recomputed on every subERR_Check pass: True while at least one visible row is in error.
        ''' </summary>
        Public mblnERR_On As Boolean
        Public gblnSNAME_Home_get As Boolean
        ''' <summary>
        ''' Copied from the module at Load and changed afterwards only by Shift+F1.
        ''' </summary>
        Public glngIni担当者 As Long
        ''' <summary>
        ''' Cleared before each fill so that the rows are not duplicated. Filled with CD and NM of
        ''' the company's DBNRI rows in CD order.
        ''' </summary>
        Public gdtbDbnri As New DataTable
        ''' <summary>
        ''' Row 2 uses this public label, so the caller can change that row's caption.
        ''' </summary>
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
        ''' <summary>
        ''' Load finds these controls through GetField by the name "chk"/"rbn" &amp; group &amp; "_"
        ''' &amp; number. GetField(String) searches only public fields, so they must stay Public and
        ''' keep this naming.
        ''' </summary>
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

        ''' <summary>
        ''' Index 0 is left empty; elements 1-23 belong to the rows with the same number.
        ''' </summary>
        Private mlbl(23) As Label                          '項目名（2 は lbl年月）
        Private mlblKara(23) As Label                      '～
        Private mtxtFrom(23) As NnsTextBox.NnsTextBox
        Private mtxtTo(23) As NnsTextBox.NnsTextBox

        ''' <summary>
        ''' Element s of both arrays must be the boxes for gudt項目Data(s). The field initializers
        ''' have already created the boxes when this body runs.
        ''' </summary>
        Public Sub New()
            mtxtFrom = New NnsTextBox.NnsTextBox() {Nothing, txt店舗From, txt年月From, txt日付From, txt大分類From, txt分類From,
                txt部門From, txt仕入先From, txtメーカーFrom, txt商品From, txt得意先From, txt担当者From, txtクラスFrom, txt委託From,
                txtレポートFrom, txtレジFrom, txt品番From, txtカラーFrom, txtサイズFrom, txt季節From, txt年月日From, txt年月日２From,
                txt年月日３From, txt年月日４From}
            mtxtTo = New NnsTextBox.NnsTextBox() {Nothing, txt店舗To, txt年月To, txt日付To, txt大分類To, txt分類To,
                txt部門To, txt仕入先To, txtメーカーTo, txt商品To, txt得意先To, txt担当者To, txtクラスTo, txt委託To,
                txtレポートTo, txtレジTo, txt品番to, txtカラーTo, txtサイズTo, txt季節To, txt年月日To, txt年月日２To,
                txt年月日３To, txt年月日４To}
            FormBorderStyle = FormBorderStyle.FixedSingle
            MaximizeBox = False
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(1024, 720)
            Controls.Add(CntHP)
            Controls.Add(CntFP)
            ' Clicks on the key panel go through the same subFkey_Press as the keyboard, so Fkey
            ' gates both.
            AddHandler CntFP.FP_Click, AddressOf subFkey_Press
        End Sub

        '############################################################################
        '#　機能： LOAD（大分類マスタ読込、項目・グループの配置）
        '############################################################################
        Private Sub mFrmプリント範囲_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            ' Later changes made with Shift+F1 stay in this form's field and are not written back
            ' to the module.
            glngIni担当者 = YD6021.ModYD6021_Main.glngIni担当者

            Dim cmd As New OracleCommand("SELECT CD, NM FROM DBNRI WHERE KAISYA = :KAISYA ORDER BY CD", mcnnMate)
            cmd.Parameters.AddWithValue(":KAISYA", YD6021.ModYD6021_Main.gintIni会社)
            gdtbDbnri.Clear()
            ' The company code is bound as a parameter.
            Call New OracleDataAdapter(cmd).Fill(gdtbDbnri)

            ' Every row 1-23 gets its controls and handlers even when mintFlag is 0; hidden rows
            ' still exist.
            For s = 1 To 23
                With gudt項目Data(s)
                    mlbl(s) = If(s = 2, lbl年月, New Label)
                    mlblKara(s) = New Label
                    mlbl(s).Text = .mstrName.Trim
                    ' The label sits 3 px lower than its text boxes, and the From box starts 130
                    ' px to the right of it (see below).
                    mlbl(s).SetBounds(.mintPosX, .mintPosY + 3, 125, 20)
                    mlblKara(s).Text = "～"
                    For Each txt In New NnsTextBox.NnsTextBox() {mtxtFrom(s), mtxtTo(s)}
                        If .mintNoteFlag = 2 Then            '日付・年月は今日
                            ' The format string's length is the box length: yyyy/MM gives 7
                            ' characters and yyyy/MM/dd gives 10.
                            txt.Text = Now.ToString(fncDate_Fmt(s), Globalization.CultureInfo.InvariantCulture)
                        ElseIf s = 16 Then
                            ' Row 16 holds text: the From value is trimmed and the To value is
                            ' not.
                            txt.Text = IIf(txt Is mtxtFrom(s), .mstrInitFrom.Trim, .mstrInitTo)
                        Else
                            txt.Text = IIf(txt Is mtxtFrom(s), .mlngInitFrom, .mlngInitTo)
                        End If
                        ' Worked example: a date row with mintNnsMaxByte 4 and format yyyy/MM/dd
                        ' gets MaxLength 10, so its width is 10*9+12 = 102 px.
                        txt.MaxLength = Math.Max(.mintNnsMaxByte, IIf(.mintNoteFlag = 2, fncDate_Fmt(s).Length, 0))
                        txt.Size = New Size(txt.MaxLength * 9 + 12, 22)
                        txt.Tag = s
                        ' Example: mintIndex 3 gives 6 for From and 7 for To, so From always comes
                        ' before To and rows follow mintIndex.
                        txt.TabIndex = .mintIndex * 2 + IIf(txt Is mtxtFrom(s), 0, 1)
                        ' The handlers are attached after the initial text is set, so these
                        ' assignments raise no events.
                        AddHandler txt.Enter, AddressOf subTxt_Enter
                        AddHandler txt.Leave, AddressOf subTxt_Leave
                        AddHandler txt.TextChanged, AddressOf subTxt_Changed
                        AddHandler txt.KeyDown, AddressOf subTxt_KeyDown
                        AddHandler txt.Click, AddressOf subTxt_Click
                    Next
                    If fncPick(s) Then                      '自由選択: Enter かクリックで一覧
                        ' The handlers are already attached here, so this assignment raises
                        ' subTxt_Changed. The caller gets a Txtchg for the row during Load.
                        mtxtFrom(s).Text = "自由選択"
                        mtxtFrom(s).ReadOnly = True
                        mtxtFrom(s).Width = 80
                    End If
                    mtxtFrom(s).Location = New Point(.mintPosX + 130, .mintPosY)
                    ' Example: PosX 20 and a 102 px From box give From at 150-252, ～ at 256 and To
                    ' at 282.
                    mlblKara(s).SetBounds(mtxtFrom(s).Right + 4, .mintPosY + 3, 22, 20)
                    mtxtTo(s).Location = New Point(mtxtFrom(s).Right + 30, .mintPosY)
                    ' Only the label and the From box follow mintFlag here; subTo_Disp sets the To
                    ' box and the ～ label.
                    mlbl(s).Visible = (.mintFlag <> 0)
                    mtxtFrom(s).Visible = (.mintFlag <> 0)
                    Controls.AddRange(New Control() {mlbl(s), mtxtFrom(s), mlblKara(s), mtxtTo(s)})
                End With
            Next

            'グループ 1-2 チェック、3-5 ラジオ 1-3
            For g = 1 To 5
                ' g 1-2 are check groups 1-2, and g 3-5 are radio groups 1-3. For example, g 4
                ' gives intG 2, gudtラジオボックス項目Data(2) and the buttons rbn2_k.
                Dim intG As Integer = IIf(g <= 2, g, g - 2)
                Dim udt As Object = If(g <= 2, CObj(gudtチェックボックス項目Data(intG)), CObj(gudtラジオボックス項目Data(intG)))
                If fncFld(udt, "mintFlag") <> 1 Then Continue For
                Dim gbx As New GroupBox
                gbx.Text = CStr(fncFld(udt, "mstrGbxNm")).Trim
                gbx.SetBounds(fncFld(udt, "mintLocationX"), fncFld(udt, "mintLocationY"), fncFld(udt, "mintSizeWidth"), fncFld(udt, "mintSizeHeight"))
                ' Tab indexes 101-105 put the groups after the text boxes as long as mintIndex is
                ' 49 or less (49*2+1 = 99).
                gbx.TabIndex = 100 + g
                Controls.Add(gbx)
                For k = 1 To 8
                    If fncFld(udt, "mblnchkNm" & k & "Flag") = False Then Continue For
                    Dim btn As Object = Me.GetType.GetField(IIf(g <= 2, "chk", "rbn") & intG & "_" & k).GetValue(Me)
                    btn.Text = fncFld(udt, "mstrchkNm" & k)
                    btn.Location = New Point(fncFld(udt, "mintchkNm" & k & "_X"), fncFld(udt, "mintchkNm" & k & "_Y"))
                    btn.AutoSize = True
                    ' Example: radio group 2, button 6 gives Tag 46. The handlers decode it with \
                    ' 10 and Mod 10.
                    btn.Tag = g * 10 + k
                    gbx.Controls.Add(btn)
                    ' The state is set before the handler is attached, so the initial ticks raise
                    ' no events.
                    btn.Checked = fncFld(udt, "mblnchkNm" & k & "_Chk")
                    If g <= 2 Then
                        AddHandler CType(btn, CheckBox).CheckedChanged, AddressOf subChk_Changed
                    Else
                        AddHandler CType(btn, RadioButton).CheckedChanged, AddressOf subRbn_Changed
                    End If
                Next
            Next

            ' This runs after every control exists, because row 3's To box depends on rbn2_6. The
            ' check is passed 0, so the message line changes only if some row is already in error.
            subTo_Disp()
            subERR_Check(0)
        End Sub

        Private Sub mFrmプリント範囲_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
            RaiseEvent Frmプリント範囲_ShownGo()
        End Sub

        '構造体のフィールド値（名前で）
        Private Function fncFld(ByVal udt As Object, ByVal strNm As String) As Object
            Return udt.GetType.GetField(strNm).GetValue(udt)
        End Function

        '日付項目の書式: 年月 = yyyy/MM、ほかは yyyy/MM/dd
        Private Function fncDate_Fmt(ByVal s As Integer) As String
            Return IIf(Trim(gudt項目Data(s).mstrNoteContents) = "年月", "yyyy/MM", "yyyy/MM/dd")
        End Function

        '自由選択の項目（払出部署・部門・仕入先で Flag 10/11）
        Private Function fncPick(ByVal s As Integer) As Boolean
            Return (s = 1 Or s = 6 Or s = 7) And (gudt項目Data(s).mintFlag = 10 Or gudt項目Data(s).mintFlag = 11)
        End Function

        'To 枠を使う項目（日付は期間指定のときだけ）
        Private Function fncTo_On(ByVal s As Integer) As Boolean
            If gudt項目Data(s).mintFlag = 0 Then Return False
            If s = 3 Then Return gudtラジオボックス項目Data(2).mintFlag = 1 And rbn2_6.Checked
            Return gudt項目Data(s).mintToTxtFlag = 1
        End Function

        ''' <summary>
        ''' Rerun when a button of radio group 2 is checked, because row 3's result depends on it.
        ''' </summary>
        Private Sub subTo_Disp()
            For s = 1 To 23
                mtxtTo(s).Visible = fncTo_On(s)
                mlblKara(s).Visible = fncTo_On(s)
            Next
        End Sub

        '枠の値チェック（数値／日付、InitFrom-InitTo の範囲）。lng に数値を返す
        Private Function fncTxt_Chk(ByVal s As Integer, ByVal str As String, ByRef lng As Long) As Boolean
            With gudt項目Data(s)
                If .mintNoteFlag = 2 Then
                    If Not Date.TryParseExact(str, fncDate_Fmt(s), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Nothing) Then Return False
                    lng = CLng(Replace(str, "/", ""))
                ElseIf Not Long.TryParse(str, lng) Then
                    Return False
                End If
                Return lng >= .mlngInitFrom And lng <= .mlngInitTo
            End With
        End Function

        '############################################################################
        '#　機能： 入力チェック。エラー枠を色付けして mblnERR_On を立て、最初のエラー項目（無ければ intS）の
        '#　　　　 Memo1 をメッセージ行へ
        '############################################################################
        Private Sub subERR_Check(ByVal intS As Integer)
            Dim intErr As Integer = 0
            For s = 1 To 23
                If gudt項目Data(s).mintFlag = 0 Or fncPick(s) Then Continue For
                Dim blnF As Boolean = False, blnT As Boolean = False
                Dim lngF As Long, lngT As Long
                If s = 16 Then                              '品番は文字
                    ' Row 16 has no range check: it is in error only when To is shown and From
                    ' sorts after To by ordinal comparison, for example "B" against "A".
                    blnF = fncTo_On(s) And String.CompareOrdinal(mtxtFrom(s).Text, mtxtTo(s).Text) > 0
                Else
                    blnF = Not fncTxt_Chk(s, mtxtFrom(s).Text, lngF)
                    blnT = fncTo_On(s) AndAlso Not fncTxt_Chk(s, mtxtTo(s).Text, lngT)
                    ' A range that is the wrong way round is marked on the From box. This is
                    ' tested only when both values parsed, so an invalid box is not marked twice.
                    If Not blnF And Not blnT And fncTo_On(s) And lngF > lngT Then blnF = True
                End If
                mtxtFrom(s).BackColor = IIf(blnF, Color.LightPink, SystemColors.Window)
                mtxtTo(s).BackColor = IIf(blnT, Color.LightPink, SystemColors.Window)
                If (blnF Or blnT) And intErr = 0 Then intErr = s
            Next
            mblnERR_On = (intErr <> 0)
            If intErr <> 0 Then intS = intErr
            If intS <> 0 Then
                CntFP.mcntFPstrMsg = gudt項目Data(intS).mstrMemo1.Trim
                CntFP.cntsubFP_Disp(5)
            End If
        End Sub

        Private Sub subTxt_Enter(ByVal sender As Object, ByVal e As EventArgs)
            ' The check runs before Got, so the entered row's Memo1 is shown unless another row is
            ' in error.
            subERR_Check(sender.Tag)
            RaiseEvent Frmプリント範囲_Got(sender.Tag)
        End Sub

        Private Sub subTxt_Leave(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Frmプリント範囲_Lost(sender.Tag)
        End Sub

        Private Sub subTxt_Changed(ByVal sender As Object, ByVal e As EventArgs)
            ' Every text change rechecks all 23 rows and recolours them.
            subERR_Check(sender.Tag)
            RaiseEvent Frmプリント範囲_Txtchg(sender.Tag)
        End Sub

        Private Sub subTxt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            ' Only Enter is handled here. On other rows, moving on to the next box is left to the
            ' caller's TxtIn handler.
            If e.KeyCode <> Keys.Enter Then Exit Sub
            If fncPick(sender.Tag) Then
                ' Handled stops the Enter from going any further once the list opens.
                e.Handled = True
                subPick_Open(sender.Tag)
            Else
                RaiseEvent Frmプリント範囲_TxtIn(sender.Tag)
            End If
        End Sub

        Private Sub subTxt_Click(ByVal sender As Object, ByVal e As EventArgs)
            If fncPick(sender.Tag) Then subPick_Open(sender.Tag)
        End Sub

        '自由選択一覧を開く
        Private Sub subPick_Open(ByVal s As Integer)
            ' Row 1 opens the store list with "TENPO", row 6 the department list with "BUMON", and
            ' row 7 the supplier list with "SIIRE".
            Select Case s
                Case 1 : gFrm店舗選択.sub選択_Disp(mcnnMate, "TENPO")
                Case 6 : gFrm部門選択.sub選択_Disp(mcnnMate, "BUMON")
                Case 7 : gFrm仕入選択.sub選択_Disp(mcnnMate, "SIIRE")
            End Select
        End Sub

        'Tag = グループ * 10 + ボタン番号
        Private Sub subChk_Changed(ByVal sender As Object, ByVal e As EventArgs)
            ' This fires on both tick and untick. Example: Tag 27 raises Chk2chg(7).
            If sender.Tag \ 10 = 1 Then
                RaiseEvent Frmプリント範囲_Chk1Chg(sender.Tag Mod 10)
            Else
                RaiseEvent Frmプリント範囲_Chk2chg(sender.Tag Mod 10)
            End If
        End Sub

        Private Sub subRbn_Changed(ByVal sender As Object, ByVal e As EventArgs)
            ' Checking one radio button unchecks another and both raise CheckedChanged, so only
            ' the newly checked one is reported.
            If sender.Checked = False Then Exit Sub
            Select Case sender.Tag \ 10
                Case 3 : RaiseEvent Frmプリント範囲_Rbn1Chg(sender.Tag Mod 10)
                Case 4
                    ' Group 2 (Tag 4x) first updates the To boxes and the error state, so the
                    ' caller's Rbn2Chg handler sees the new layout.
                    subTo_Disp()
                    subERR_Check(0)
                    RaiseEvent Frmプリント範囲_Rbn2Chg(sender.Tag Mod 10)
                Case 5 : RaiseEvent Frmプリント範囲_Rbn3Chg(sender.Tag Mod 10)
            End Select
        End Sub

        '############################################################################
        '#　機能： ファンクションキー（F1-F12 = 1-12、Shift+F1-F12 = 13-24）
        '############################################################################
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            ' This runs before the focused control gets the key, so function keys work whatever
            ' has focus. Ctrl and Alt combinations pass through to the base class.
            Dim keyCode As Keys = keyData And Keys.KeyCode
            If keyCode >= Keys.F1 And keyCode <= Keys.F12 And (keyData And (Keys.Control Or Keys.Alt)) = 0 Then
                ' Shift adds 12: Shift+F1 gives 1+12 = 13, and F12 alone gives 12. True is
                ' returned even when the key is disabled in Fkey, so such a key does nothing.
                subFkey_Press(keyCode - Keys.F1 + 1 + IIf((keyData And Keys.Shift) = Keys.Shift, 12, 0))
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        'キー番号の機能を実行（Fkey が True のときだけ）。13 担当者はこの画面で、他は Frmプリント範囲_Out へ
        Public Sub subFkey_Press(ByVal intKey As Integer)
            ' Public, so the caller can trigger a key in code. It is gated the same way as the
            ' keyboard.
            If intKey < 1 Or intKey > 24 Then Exit Sub
            If Fkey(intKey) = False Then Exit Sub
            If intKey = 13 Then
                sub担当者_Input()
            Else
                RaiseEvent Frmプリント範囲_Out(intKey)
            End If
        End Sub

        '担当者番号の入力（0-99999）。ヘッダーへ表示し、F1 で呼出元へ渡る
        Private Sub sub担当者_Input()
            Dim lng As Long
            ' The prompt's default is the current number, for example 42 shows as "00042". Cancel
            ' returns an empty string, which fails TryParse, so the number stays unchanged; values
            ' outside 0-99999 are also ignored.
            If Long.TryParse(InputBox("担当者番号を入力してください。", "担当者", Format(glngIni担当者, "00000")), lng) AndAlso lng >= 0 And lng <= 99999 Then
                glngIni担当者 = lng
                ' The number goes into header item 8 as five digits.
                CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "00000")
                CntHP.mcntHP_Disp()
            End If
        End Sub

        'Fkey をキーパネルへ反映して再表示
        Public Sub subFkey_Function()
            ' Must be called after Fkey changes so that the panel matches. subFkey_Press reads
            ' Fkey directly in any case.
            For i = 1 To 24
                CntFP.mcntFPintF_FUNC(i) = Fkey(i)
            Next
            CntFP.cntsubFP_Disp(1)
        End Sub

    End Class

End Namespace
