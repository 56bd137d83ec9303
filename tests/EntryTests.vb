Imports System.IO
Imports YD6021.ModYD6021_Main

''' <summary>The entry form: Shift+F5 設定, F1 終了, Shift+F1 担当者, free selection and the input-error rule.</summary>
Public Class EntryTests

    <Fact>
    Public Sub ShiftF1_EntersStaff_F1_EndsAndStoresIt()
        Start()
        Dim ev = Press(13)
        Answer(Function(f) f.Text = "担当者", Sub(f)
                                               f.Controls.OfType(Of TextBox)().First().Text = "42"
                                               f.AcceptButton.PerformClick()
                                           End Sub)
        Assert.True(ev.WaitOne(10000))
        ' The entered 42 comes back zero-padded to five digits in header slot 8, and after F1 the
        ' settings file holds that padded value.
        Assert.Equal("00042", UI(Function() gFrmプリント範囲.CntHP.mcntHP_NAME(8)))
        Press(1)
        Assert.True(Ended())
        Assert.Contains("<Xml担当者>00042</Xml担当者>", File.ReadAllText(SettingsFile, Shift_JIS))
    End Sub

    <Fact>
    Public Sub InputErrors_AreFlaggedAndStopOutputWithMessage17()
        Try
            Start()
            Dim blnErr = UI(Function()
                                With gFrmプリント範囲
                                    Dim bln As New List(Of Boolean)
                                    ' The error flag is recorded after each single change: a
                                    ' letter, an empty box, From above To, a To of 10000 and month
                                    ' 13 each set it.
                                    .txt大分類From.Text = "A" : bln.Add(.mblnERR_On)
                                    .txt大分類From.Text = "" : bln.Add(.mblnERR_On)
                                    .txt大分類From.Text = "20" : .txt大分類To.Text = "10" : bln.Add(.mblnERR_On)
                                    .txt大分類To.Text = "10000" : bln.Add(.mblnERR_On)
                                    ' To is set back to 30 in the same step, so the bad date is
                                    ' the only thing left that can set the flag.
                                    .txt日付From.Text = "2026/13/01" : .txt大分類To.Text = "30" : bln.Add(.mblnERR_On)
                                    ' With every box valid again the flag clears, which shows it
                                    ' follows the current inputs and does not stay set.
                                    .txt日付From.Text = "2026/12/10" : bln.Add(.mblnERR_On)
                                    ' A bad value is left in place so that F8 meets the error and
                                    ' cancels output with the message checked below.
                                    .txt大分類From.Text = "A"
                                    Return bln
                                End With
                            End Function)
            Assert.Equal({True, True, True, True, True, False}, blnErr)
            Assert.True(Press(8).WaitOne(10000))
            Assert.Equal("入力エラーがあります。データはキャンセルされました。", MessageLine())
        Finally
            [Stop]()
        End Try
    End Sub

    <Fact>
    Public Sub ShiftF5_SetsPrinter_OkKeepsIt_CancelChangesNothing()
        ' The file is deleted first, so its presence after F6 proves that this run printed to
        ' PRN1.
        Dim strPrinted As String = Path.Combine(StartDir, "PRINTER", "PRN1.pdf")
        File.Delete(strPrinted)
        Start()
        Dim ev = Press(17)
        Answer(Function(f) TypeOf f Is YD6021.FrmYD6021_設定, Sub(f)
                                                                 f.Controls.OfType(Of ComboBox)().First().Text = "PRN1"
                                                                 CType(f.AcceptButton, Button).PerformClick()
                                                             End Sub)
        Assert.True(ev.WaitOne(10000))
        Assert.Equal("PRN1", UI(Function() gFrmプリント範囲.CntHP.mcntHP_NAME(11)))
        ev = Press(17)
        ' PRN2 is typed and then cancelled; since the F6 print still lands in PRN1.pdf, the cancel
        ' left the printer unchanged.
        Answer(Function(f) TypeOf f Is YD6021.FrmYD6021_設定, Sub(f)
                                                                 f.Controls.OfType(Of ComboBox)().First().Text = "PRN2"
                                                                 CType(f.CancelButton, Button).PerformClick()
                                                             End Sub)
        Assert.True(ev.WaitOne(10000))
        UI(Sub() gFrmプリント範囲.txt日付From.Text = "2026/12/10")
        Assert.True(Press(6).WaitOne(30000))
        Assert.True(File.Exists(strPrinted))
        [Stop]()
        ' the next start reads it from the definition file
        Dim strDefinition = File.ReadAllText(DefinitionFile, Shift_JIS)
        Assert.Contains("<Xmlプリンター>PRN1</Xmlプリンター>", strDefinition)
        Try
            Start(strDefinition)
            Assert.Equal("PRN1", UI(Function() gFrmプリント範囲.CntHP.mcntHP_NAME(11)))
        Finally
            [Stop]()
        End Try
    End Sub

    <Fact>
    Public Sub FreeSelection_AggregatesTickedDepartmentsOnly_AndReportSays自由選択()
        Dim strCsv As String = Path.Combine(StartDir, "free.csv")
        File.Delete(strCsv)
        Dim strTexts As List(Of String) = Nothing
        Try
            ' With Xml店舗 set to 0011 in the definition, a click on txt店舗From is answered by
            ' mFrm店舗選択.
            Start(DefinitionWithFlag("Xml店舗", "0011"))
            Dim ev = Click(gFrmプリント範囲.txt店舗From)
            Answer(Function(f) TypeOf f Is Frmプリント範囲.mFrm店舗選択, Sub(f)
                                                                     Dim lst = CType(f, Frmプリント範囲.mFrm店舗選択).lst選択
                                                                     lst.SetItemChecked(0, True)   '10 衣料部
                                                                     lst.SetItemChecked(2, True)   '30 住居部
                                                                     f.AcceptButton.PerformClick()
                                                                 End Sub)
            Assert.True(ev.WaitOne(10000))
            UI(Sub() gFrmプリント範囲.txt日付From.Text = "2026/12/10")
            ev = Press(8)
            AnswerFileDialog(strCsv)
            Assert.True(ev.WaitOne(30000))
            ev = Press(5)
            Answer(Function(f) ViewerDocument(f) IsNot Nothing,
                   Sub(f)
                       strTexts = ViewerDocument(f).Pages(0).Texts
                       f.Close()
                   End Sub)
            Assert.True(ev.WaitOne(30000))
        Finally
            [Stop]()
        End Try
        ' These are the distinct 出部署 codes, sorted as strings: the ticked 10 and 30 plus 99999 for
        ' the total lines. The unticked second list entry must not appear.
        Dim strDepts = File.ReadAllLines(strCsv, Shift_JIS).Skip(2).Select(Function(l) l.Split(","c)(2)).Distinct().OrderBy(Function(d) d).ToArray()
        Assert.Equal({"10", "30", "99999"}, strDepts)
        ' The preview's first page must include 自由選択 among its drawn texts, read from the viewer's
        ' Document.
        Assert.Contains("自由選択", strTexts)
    End Sub
End Class
