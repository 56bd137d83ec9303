''' <summary>
''' 帳票出力画面: 開くときに RptYD6021_Out を作って実行し、gintPrintType により
''' 1 = プレビュー（閉じるまで表示）、2 = 即印字、3 = ＰＤＦ書出し（2・3 は出力して閉じる）。
''' </summary>
Public Class mFrmRptPrint
    Inherits Form

    ''' <summary>
    ''' Added to the form only for preview. The print and PDF cases never show it.
    ''' </summary>
    Private Viewer1 As New DataDynamics.ActiveReports.Viewer With {.Name = "Viewer1", .Dock = DockStyle.Fill}

    Private Sub mFrmRptPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim rpt As New RptYD6021_Out

        ' 印刷連番は帳票ごとに１つ進める（頁ヘッダーの SEQ）。終了時に初期設定へ書き戻される
        gobjCommDB.mintPrintSEQ_999 = gobjCommDB.mintPrintSEQ_999 + 1
        ' The report is built before the output choice, so all three modes use the same document.
        rpt.Run()

        Select Case gintPrintType
            Case 1      'プレビュー
                Me.Text = gstrName
                Me.StartPosition = FormStartPosition.Manual
                Me.Bounds = Screen.PrimaryScreen.WorkingArea
                Me.Controls.Add(Viewer1)
                Viewer1.Document = rpt.Document
            Case 2      '即印字
                ' A printer name set for this run wins. An empty or all-space name falls back to
                ' the settings printer.
                If Len(Trim(gstrPrinterNm)) > 0 Then
                    rpt.Document.Print(gstrPrinterNm)
                Else
                    rpt.Document.Print(gstrIniプリンター)
                End If
                Me.Close()
            Case 3      'ＰＤＦ
                ' Exports to the path picked in mclsCommDB's save dialog.
                rpt.Document.ExportPdf(gobjCommDB.mstrCSV_Write_File_Name)
                Me.Close()
        End Select
    End Sub

End Class
