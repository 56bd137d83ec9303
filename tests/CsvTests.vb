Imports System.IO
Imports YD6021.ModYD6021_Main

''' <summary>F8 ＣＳＶ, through the entry form's key and the program's own Out handler.</summary>
Public Class CsvTests
    ''' <summary>
    ''' RunF8 deletes this file before each run, so a run that writes no CSV here returns Nothing
    ''' rather than lines left over from an earlier test.
    ''' </summary>
    Private ReadOnly mstrCsv As String = Path.Combine(StartDir, "out.csv")
    Private Const PERIOD As String = "IDO_DATE BETWEEN 20261126 AND 20261225"   '月次 of 2026/12/10 (締日 25)

    ''' <summary>Starts the program, sets the boxes, presses F8 and answers the file dialog.</summary>
    Private Function RunF8(act As Action, Optional strFile As String = "out.csv", Optional strSQL As String = Nothing) As String()
        File.Delete(mstrCsv)
        Start(Nothing, strSQL)
        UI(Sub()
               gFrmプリント範囲.txt日付From.Text = "2026/12/10"
               act()
           End Sub)
        Dim ev = Press(8)
        ' Nothing is passed through unchanged, and the last test uses it to close the save dialog
        ' without a file. Any name other than out.csv is written somewhere else, and RunF8 then
        ' returns Nothing.
        AnswerFileDialog(If(strFile Is Nothing, Nothing, Path.Combine(StartDir, strFile)))
        Assert.True(ev.WaitOne(30000))
        Return If(File.Exists(mstrCsv), File.ReadAllLines(mstrCsv, Shift_JIS), Nothing)
    End Function

    ''' <summary>Checks every data line against sums taken straight from the transfer table.</summary>
    Private Sub AssertSums(strLines() As String, strWhere As String)
        Dim strCats() As String = strLines(1).Split(","c)
        For Each strLine In strLines.Skip(2)
            Dim f() As String = strLine.Split(","c)
            ' Columns 0, 2, 4 and 6 are matched to TENGYO, TENPO, ATENGYO and ATEN. A 99999 in
            ' column 0 or 2 drops that condition, so 1,本店,99999,店舗合計,... is checked against TENGYO
            ' = 1 over every TENPO.
            Dim strKey As String = strWhere & " AND ATENGYO = " & f(4) & " AND ATEN = " & f(6) &
                If(f(0) = "99999", "", " AND TENGYO = " & f(0)) & If(f(2) = "99999", "", " AND TENPO = " & f(2))
            ' The sums are negated before they are compared, so transfer rows with IDO_O_KOSU -1
            ' and IDO_O_DKEI -100 must appear in the CSV as 1 and 100.
            Dim dt = Query("SELECT D.NM, -SUM(IDO_O_KOSU) K, -SUM(IDO_O_DKEI) G FROM IDO JOIN DBNRI D ON D.KAISYA = IDO.KAISYA AND D.CD = IDO.DBNRI WHERE " & strKey & " GROUP BY D.NM")
            Assert.True(dt.Rows.Count > 0, strLine)
            For Each row As DataRow In dt.Rows
                Dim i As Integer = Array.IndexOf(strCats, row("NM") & "_個数")
                Assert.True(i > 0, strLine)
                Assert.Equal(CDec(row("K")), CDec(f(i)))
                Assert.Equal(CDec(row("G")), CDec(f(i + 1)))
            Next
            ' These indexes assume each line ends in a comma like the heading, which leaves an
            ' empty last field. The comparison is of strings, so the CSV must print the totals
            ' exactly as the ToString of Compute's result does.
            Assert.Equal(dt.Compute("SUM(K)", "").ToString(), f(f.Length - 3))
            Assert.Equal(dt.Compute("SUM(G)", "").ToString(), f(f.Length - 2))
        Next
    End Sub

    <Fact>
    Public Sub F8_WritesTitleHeadingsAndSumsPerStoreAndDepartment()
        Dim strLines() As String
        Try
            strLines = RunF8(Sub()
                             End Sub)
        Finally
            [Stop]()
        End Try
        Assert.Equal("払出大分類一覧表(YD6021  )", strLines(0))
        Dim strHead As String = "出店舗,店舗名称,出部署,部署名称,入店舗,店舗名称,入部署,店舗名称," &
            String.Join(",", Query("SELECT NM FROM DBNRI ORDER BY CD").Rows.Cast(Of DataRow).Select(Function(r) r("NM") & "_個数," & r("NM") & "_金額")) &
            ",大分類計_個数,大分類計_金額,"
        Assert.Equal(strHead, strLines(1))
        ' one line per department, store total and all-store total of each receiving store/department
        Dim intKeys = Query("SELECT COUNT(DISTINCT TENGYO||'-'||TENPO||'-'||ATENGYO||'-'||ATEN) + COUNT(DISTINCT TENGYO||'-'||ATENGYO||'-'||ATEN) + COUNT(DISTINCT ATENGYO||'-'||ATEN) FROM IDO WHERE " & PERIOD).Rows(0)(0)
        Assert.Equal(CInt(intKeys), strLines.Length - 2)
        AssertSums(strLines, PERIOD)
        Assert.Contains(strLines, Function(l) l.StartsWith("1,本店,10,衣料部,"))
        Assert.Contains(strLines, Function(l) l.StartsWith("1,本店,99999,店舗合計,"))
        Assert.Contains(strLines, Function(l) l.StartsWith("99999,全店合計,99999,店舗合計,"))
        ' the folder is remembered in the settings file at F1
        Assert.Contains("<XmlCSV_WRITE_PATHLast>" & Path.GetDirectoryName(mstrCsv) & "</XmlCSV_WRITE_PATHLast>", File.ReadAllText(SettingsFile, Shift_JIS))
    End Sub

    <Fact>
    Public Sub Filters_大分類払出店舗払出部署_AndUntickedDepartmentLevel()
        Dim strLines() As String
        Try
            strLines = RunF8(Sub()
                                 With gFrmプリント範囲
                                     .txt大分類From.Text = "11" : .txt大分類To.Text = "11"
                                     .txtカラーFrom.Text = "2" : .txtカラーTo.Text = "3"
                                     .txt店舗From.Text = "20" : .txt店舗To.Text = "99999"
                                     .chk1_1.Checked = False
                                 End With
                             End Sub)
        Finally
            [Stop]()
        End Try
        ' Only category 11 is in range, so the heading holds just its pair; the 大分類 range narrows
        ' the columns as well as the rows.
        Assert.Equal("出店舗,店舗名称,出部署,部署名称,入店舗,店舗名称,入部署,店舗名称,食品_個数,食品_金額,大分類計_個数,大分類計_金額,", strLines(1))
        Assert.True(strLines.Length > 2)
        ' With chk1_1 cleared, no department line is written, so every line has 99999 in the 出部署
        ' column.
        Assert.All(strLines.Skip(2), Sub(l) Assert.Equal("99999", l.Split(","c)(2)))
        ' txtカラー limits TENGYO and txt店舗 limits TENPO. A To of 99999 adds no upper bound to the
        ' checking SQL.
        AssertSums(strLines, PERIOD & " AND DBNRI = 11 AND TENGYO BETWEEN 2 AND 3 AND TENPO >= 20")
    End Sub

    <Fact>
    Public Sub F8_EighteenCategories_EachKeepsItsOwnColumns()
        Dim strLines() As String
        Try
            ' Two in-period transfers in the new categories 17 and 18 check that the last columns
            ' are filled and not shifted onto earlier ones.
            strLines = RunF8(Sub()
                             End Sub, strSQL:="INSERT INTO DBNRI VALUES (1, 15, '化粧品'), (1, 16, '医薬品'), (1, 17, '園芸'), (1, 18, '書籍');" &
                                "INSERT INTO IDO VALUES (1, 20261210, 1, 10, 5, 30, 17, 171, 1, 100003, -1, -100), (1, 20261210, 1, 10, 5, 30, 18, 181, 1, 100003, -2, -200);")
        Finally
            [Stop]()
        End Try
        Assert.Contains(",園芸_個数,園芸_金額,書籍_個数,書籍_金額,大分類計_個数,", strLines(1))
        AssertSums(strLines, PERIOD)
    End Sub

    <Fact>
    Public Sub NoTransfers_ShowsMessage15_CancelShowsMessage20()
        Dim strSeen As String = Nothing
        Try
            Start()
            ' No transfers fall in the period of this date, so F8 is expected to show the message
            ' box instead of the file dialog.
            UI(Sub() gFrmプリント範囲.txt日付From.Text = "2025/01/10")
            Dim ev = Press(8)
            Answer(Function(f) TypeOf f Is YD6021.FrmMsgBoxS, Sub(f)
                                                                   strSeen = String.Join("", f.Controls.Cast(Of Control).Select(Function(c) c.Text))
                                                                   f.Close()
                                                               End Sub)
            Assert.True(ev.WaitOne(30000))
            Assert.Contains("該当するデータがありません。", strSeen)

            UI(Sub() gFrmプリント範囲.txt日付From.Text = "2026/12/10")
            ev = Press(8)
            ' Answering the save dialog with Nothing gives no file, and the program reports this
            ' on its message line.
            AnswerFileDialog(Nothing)
            Assert.True(ev.WaitOne(30000))
            Assert.Equal("データはキャンセルされました。", MessageLine())
        Finally
            [Stop]()
        End Try
    End Sub
End Class
