Imports System.Data.OracleClient

Namespace Global.Frmプリント範囲

    ''' <summary>
    ''' 自由選択一覧の共通部分: マスタ（KAISYA, CD, NM の表）のコードと名称をチェック付きで並べる。
    ''' 初回だけマスタを読み、閉じるたびにチェックを派生クラスの配列へ写す（チェックは変えるまで残る）。
    ''' </summary>
    Public Class mFrm選択
        Inherits Form

        ''' <summary>
        ''' Public, so callers can read or set checks directly. Item i matches mintCd(i).
        ''' </summary>
        Public lst選択 As New CheckedListBox
        Private btnOK As New Button
        ''' <summary>
        ''' Starts empty so that the copy step still works if the master returns no rows.
        ''' </summary>
        Private mintCd() As Integer = {}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(360, 400)
            lst選択.SetBounds(10, 10, 340, 340)
            ' One click toggles a check.
            lst選択.CheckOnClick = True
            btnOK.SetBounds(135, 360, 90, 30)
            btnOK.Text = "OK"
            ' Enter or the button closes the dialog with OK.
            btnOK.DialogResult = DialogResult.OK
            AcceptButton = btnOK
            Controls.AddRange(New Control() {lst選択, btnOK})
        End Sub

        '############################################################################
        '#　機能： 一覧表示（strTable = マスタの表名）
        '############################################################################
        Public Sub sub選択_Disp(ByVal cnn As OracleConnection, ByVal strTable As String)
            Dim dt As New DataTable
            ' The master is read only while the list is empty, so later calls reuse the rows and
            ' keep the user's checks.
            If lst選択.Items.Count = 0 Then
                ' A table name cannot be a bind parameter, so it is joined into the text. The
                ' company code is bound from the main module's settings value.
                Dim cmd As New OracleCommand("SELECT CD, NM FROM " & strTable & " WHERE KAISYA = :KAISYA ORDER BY CD", cnn)
                cmd.Parameters.AddWithValue(":KAISYA", YD6021.ModYD6021_Main.gintIni会社)
                Call New OracleDataAdapter(cmd).Fill(dt)
                ReDim mintCd(dt.Rows.Count - 1)
                For i = 0 To dt.Rows.Count - 1
                    mintCd(i) = CInt(dt.Rows(i)("CD"))
                    ' Codes are padded to six digits: 42 shows as 000042, then two spaces and the
                    ' name.
                    lst選択.Items.Add(Format(mintCd(i), "000000") & "  " & dt.Rows(i)("NM"))
                Next
            End If
            ' Modal: the lines below run after the dialog closes, whichever way it was closed.
            ShowDialog()
            Dim blnSel(mintCd.Length - 1) As Boolean
            For i = 0 To mintCd.Length - 1
                ' Checks are read by index, which relies on the list order matching mintCd.
                blnSel(i) = lst選択.GetItemChecked(i)
            Next
            ' Each subclass copies the codes and flags into its own array.
            subSET(mintCd, blnSel)
        End Sub

        '選択結果を配列へ（派生クラス）
        Protected Overridable Sub subSET(ByVal intCd() As Integer, ByVal blnSel() As Boolean)
        End Sub
    End Class

End Namespace
