Imports System.IO
Imports DataDynamics.ActiveReports
Imports YD6021.ModYD6021_Main

''' <summary>F5 表示, F6 即印字 and F7 ＰＤＦ produce report RptYD6021_Out through the program's own Out handler.</summary>
Public Class ReportTests
    Private Const PERIOD As String = "IDO_DATE BETWEEN 20261126 AND 20261225"   '月次 of 2026/12/10 (締日 25)

    ''' <summary>
    ''' Reads IDO directly and negates the sum of IDO_O_DKEI over the period, formatted with
    ''' thousands separators and no decimals so it can match a report text item or pdftotext output.
    ''' For example, a sum of -1234567 gives "1,234,567". The sample data must hold rows in the
    ''' period, since CDec of a NULL sum throws.
    ''' </summary>
    Private Function GrandTotal() As String
        Return Format(CDec(Query("SELECT -SUM(IDO_O_DKEI) FROM IDO WHERE " & PERIOD).Rows(0)(0)), "#,##0")
    End Function

    ''' <summary>Presses F5 and returns the pages the preview shows, closing it.</summary>
    Private Function Preview() As List(Of Page)
        Dim pages As List(Of Page) = Nothing
        ' F5 is pressed without waiting so this thread stays free to find the preview window. The
        ' event is checked only after the window has been closed.
        Dim ev = Press(5)
        Answer(Function(f) ViewerDocument(f) IsNot Nothing,
               Sub(f)
                   ' The pages are taken on the UI thread before Close, while the viewer still
                   ' holds them.
                   pages = ViewerDocument(f).Pages
                   f.Close()
               End Sub)
        Assert.True(ev.WaitOne(30000))
        Return pages
    End Function

    Private Function PdfText(strFile As String) As String
        ' "-" makes pdftotext write to standard output, and -layout keeps each amount on one line.
        ' The quotes keep a path with spaces as one argument.
        Dim psi As New ProcessStartInfo("pdftotext", "-layout """ & strFile & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub F5_PreviewShowsConditionsCategoriesAndSums()
        Dim pages As List(Of Page)
        Try
            Start()
            ' Only the base date is set. The other conditions keep the defaults of the fresh
            ' settings file.
            UI(Sub() gFrmプリント範囲.txt日付From.Text = "2026/12/10")
            pages = Preview()
        Finally
            [Stop]()
        End Try
        ' Text items from every page are pooled, so the checks do not depend on page breaks.
        Dim strTexts = pages.SelectMany(Function(p) p.Texts).ToList()
        Assert.Contains("払出大分類一覧表", strTexts)
        Assert.Contains(strTexts, Function(t) t.StartsWith("払出部署"))
        Assert.Contains(strTexts, Function(t) t.StartsWith("払出店舗"))
        Assert.Contains("2026/12/10", strTexts)
        Assert.Contains(strTexts, Function(t) t.EndsWith("月  次"))
        Assert.Contains("紳士衣料", strTexts)
        Assert.Contains("大分類計", strTexts)
        Assert.Contains("店舗合計", strTexts)
        Assert.Contains("全店合計", strTexts)
        Assert.Contains(GrandTotal(), strTexts)
    End Sub

    <Fact>
    Public Sub F6_PrintsOnPrinterStandIn_F7_WritesPdf_CancelGivesMessage20()
        Dim strPrinted As String = Path.Combine(StartDir, "PRINTER", "DEFAULT.pdf")
        Dim strPdf As String = Path.Combine(StartDir, "out.pdf")
        ' File.Delete ignores missing files, and clearing both keeps an earlier run's output from
        ' passing the checks.
        File.Delete(strPrinted)
        File.Delete(strPdf)
        Try
            Start()
            UI(Sub() gFrmプリント範囲.txt日付From.Text = "2026/12/10")
            Assert.True(Press(6).WaitOne(30000))
            Assert.Equal("印刷終了しました。", MessageLine())
            Assert.Contains(GrandTotal(), PdfText(strPrinted))

            ' F7 opens a save dialog, so the key is pressed without waiting and the dialog is
            ' answered from this thread.
            Dim ev = Press(7)
            AnswerFileDialog(strPdf)
            Assert.True(ev.WaitOne(30000))
            Assert.Equal("ＰＤＦ書込終了です。", MessageLine())
            Dim strText = PdfText(strPdf)
            Assert.Contains("払出大分類一覧表", strText)
            Assert.Contains(GrandTotal(), strText)

            ev = Press(7)
            AnswerFileDialog(Nothing)
            Assert.True(ev.WaitOne(30000))
            Assert.Equal("データはキャンセルされました。", MessageLine())
        Finally
            [Stop]()
        End Try
        ' two reports produced: the sequence number is kept in the settings file
        Assert.Contains("<XmlPrintSEQ>2</XmlPrintSEQ>", File.ReadAllText(SettingsFile, Shift_JIS))
    End Sub

    <Fact>
    Public Sub CategoryCount_GivesOneTwoOrThreeLinesOfCells()
        Dim sngY As New List(Of Single)
        Try
            Start()
            ' Wider category ranges are used for the report, and on the first page of each preview
            ' the Y position of 大分類計 is recorded.
            For Each intTo In {5, 11, 14}
                UI(Sub()
                       gFrmプリント範囲.txt日付From.Text = "2026/12/10"
                       gFrmプリント範囲.txt大分類From.Text = "1"
                       gFrmプリント範囲.txt大分類To.Text = CStr(intTo)
                   End Sub)
                sngY.Add(Preview()(0).Items.First(Function(i) i.Text = "大分類計").Y)
            Next
        Finally
            [Stop]()
        End Try
        ' Both steps must equal 0.157 to three decimal places, so each wider range moves the
        ' subtotal down by the same height.
        Assert.Equal(0.157, sngY(1) - sngY(0), 3)
        Assert.Equal(0.157, sngY(2) - sngY(1), 3)
    End Sub
End Class
