Imports System.Data.OracleClient

Namespace Global.Frm集計明細

    ''' <summary>
    ''' 集計明細: sums the transfers (table IDO) of company gintIni会社 per issuing store GTENGYO,
    ''' issuing department GTENPO, receiving store GATENGYO, receiving department GATEN and 大分類
    ''' GDBNRI into gudtOutTable_1 (IDO_O_KOSU, IDO_O_DKEI), under the filters of gPara基本:
    ''' 1 IDO_DATE, 3 TENPO, 4 DBNRI, 5 BNRI, 6 BUMON, 7 SIIRE, 37 TENGYO (From-To, or the ticked codes
    ''' of a free selection for 3, 6 and 7). ShowDialog shows the progress and closes by itself;
    ''' 中止 or Esc stops it with gblnCancel = True.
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

        Private lbl処理 As New Label
        Private pbr処理 As New ProgressBar
        Private WithEvents btn中止 As New Button
        Private WithEvents tmr処理 As New Timer
        Private mintStep As Integer

        Public Sub New()
            Text = "集計中"
            FormBorderStyle = FormBorderStyle.FixedDialog
            ControlBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(320, 110)
            lbl処理.Name = "lbl処理" : lbl処理.SetBounds(12, 12, 296, 20)
            pbr処理.Name = "pbr処理" : pbr処理.SetBounds(12, 38, 296, 20) : pbr処理.Maximum = 3
            btn中止.Name = "btn中止" : btn中止.SetBounds(228, 72, 80, 28) : btn中止.Text = "中止"
            Controls.AddRange(New Control() {lbl処理, pbr処理, btn中止})
            CancelButton = btn中止      'Esc
            tmr処理.Interval = 100
            ' The columns are typed here, so a sum with decimals is never cut to the type of the first row.
            For Each strCol As String In {"GTENGYO", "GTENPO", "GATENGYO", "GATEN", "GDBNRI"}
                gudtOutTable_1.Columns.Add(strCol, GetType(Integer))
            Next
            gudtOutTable_1.Columns.Add("IDO_O_KOSU", GetType(Decimal))
            gudtOutTable_1.Columns.Add("IDO_O_DKEI", GetType(Decimal))
            subPara_new()
        End Sub

        '全パラメータクリア
        Public Sub subPara_new()
            ReDim gPara基本(50)
            ReDim gPara取得(50)
            ReDim gPara明細(50)
            gintDataTableNo = 0 : gintBaraType = 0 : gblnFrmDisp = False : gintTanaDate = 0
            mblnTenpoFree = False : ReDim mudtTENPO_SET(-1) : mintTENPO_Free_MAX = 0
            mblnBumonFree = False : ReDim mudtBUMON_SET(-1) : mintBUMON_Free_MAX = 0
            mblnSiireFree = False : ReDim mudtSIIRE_SET(-1) : mintSIIRE_Free_MAX = 0
            mblnMakerFree = False : ReDim mudtMAKER_SET(-1) : mintMAKER_Free_MAX = 0
            mblnKisetuFree = False : ReDim mudtKISETU_SET(-1) : mintKISETU_Free_MAX = 0
        End Sub

        ' The work runs in timer steps, so the window is painted and 中止/Esc are handled between
        ' them: step 0 queries, step 1 closes.
        Public Shadows Function ShowDialog() As DialogResult
            gblnCancel = False
            gudtOutTable_1.Clear()
            mintStep = 0
            pbr処理.Value = 0
            lbl処理.Text = "処理中です。"
            tmr処理.Start()
            Return MyBase.ShowDialog()
        End Function

        Private Sub tmr処理_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr処理.Tick
            If mintStep = 0 Then
                pbr処理.Value = 1
                lbl処理.Text = "データ取得中です。"
                Refresh()
                subData_Get()
                pbr処理.Value = 2
                mintStep = 1
                tmr処理.Stop() : tmr処理.Start()     'an Esc pressed during the query is still read before the close
            Else
                tmr処理.Stop()
                pbr処理.Value = 3
                DialogResult = DialogResult.OK
            End If
        End Sub

        Private Sub btn中止_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn中止.Click
            tmr処理.Stop()
            gblnCancel = True
            DialogResult = DialogResult.Cancel
        End Sub

        '#### 集計: one GROUP BY query, every value a parameter
        Private Sub subData_Get()
            Dim intSlot() As Integer = {1, 3, 4, 5, 6, 7, 37}
            Dim strCol() As String = {"IDO_DATE", "TENPO", "DBNRI", "BNRI", "BUMON", "SIIRE", "TENGYO"}
            Dim dicPara As New Dictionary(Of String, Object)
            Dim strSQL As String
            Dim intSET() As Integer
            Dim intMax As Integer
            Dim strIN As String
            Dim i As Integer, j As Integer

            strSQL = "SELECT TENGYO AS GTENGYO, TENPO AS GTENPO, ATENGYO AS GATENGYO, ATEN AS GATEN, DBNRI AS GDBNRI," &
                     " SUM(IDO_O_KOSU) AS IDO_O_KOSU, SUM(IDO_O_DKEI) AS IDO_O_DKEI FROM IDO WHERE KAISYA = :KAISYA"
            dicPara(":KAISYA") = YD6021.ModYD6021_Main.gintIni会社
            For i = 0 To intSlot.Length - 1
                If gPara基本(intSlot(i)).blnWhereFlag = False Then Continue For
                ' 自由選択: only the ticked codes; none ticked gives no row
                intMax = -1
                intSET = Nothing
                Select Case intSlot(i)
                    Case 3 : If mblnTenpoFree Then intSET = mudtTENPO_SET : intMax = mintTENPO_Free_MAX
                    Case 6 : If mblnBumonFree Then intSET = mudtBUMON_SET : intMax = mintBUMON_Free_MAX
                    Case 7 : If mblnSiireFree Then intSET = mudtSIIRE_SET : intMax = mintSIIRE_Free_MAX
                End Select
                If intMax < 0 Then
                    strSQL &= " AND " & strCol(i) & " BETWEEN :F" & intSlot(i) & " AND :T" & intSlot(i)
                    dicPara(":F" & intSlot(i)) = gPara基本(intSlot(i)).lngFrom
                    dicPara(":T" & intSlot(i)) = gPara基本(intSlot(i)).lngTo
                ElseIf intMax = 0 Then
                    strSQL &= " AND 1 = 0"
                Else
                    strIN = ""
                    For j = 0 To intMax - 1
                        strIN &= IIf(j = 0, "", ", ") & ":S" & intSlot(i) & "_" & j
                        dicPara(":S" & intSlot(i) & "_" & j) = intSET(j)
                    Next
                    strSQL &= " AND " & strCol(i) & " IN (" & strIN & ")"
                End If
            Next
            strSQL &= " GROUP BY TENGYO, TENPO, ATENGYO, ATEN, DBNRI ORDER BY TENGYO, TENPO, ATENGYO, ATEN, DBNRI"

            Dim cmd As New OracleCommand(strSQL, gcnnMate)
            For Each kv As KeyValuePair(Of String, Object) In dicPara
                cmd.Parameters.AddWithValue(kv.Key, kv.Value)
            Next
            Dim da As New OracleDataAdapter(cmd)
            da.Fill(gudtOutTable_1)
        End Sub

    End Class

End Namespace
