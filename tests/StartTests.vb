Imports System.IO
Imports YD6021.ModYD6021_Main

''' <summary>The start: Load reads the settings, opens the database and the definition; Shown opens the entry form.</summary>
Public Class StartTests

    <Fact>
    Public Sub Start_WritesDefinitionAndShowsEntryForm()
        Try
            Start()
            ' ResetFiles deleted the definition file, so its existence shows that the program
            ' wrote it at start.
            Assert.True(File.Exists(DefinitionFile))
            Assert.Equal("YD6021  払出大分類一覧表", UI(Function() gFrmプリント範囲.Text))
            ' Label texts are joined into one string, so the Contains checks below are substring
            ' matches.
            Dim strShown = UI(Function() String.Join(",", gFrmプリント範囲.Controls.Cast(Of Control).Where(Function(c) c.Visible AndAlso TypeOf c Is Label).Select(Function(c) c.Text.Trim)))
            For Each strName In {"払出部署", "基準年月", "基準日付", "大分類", "払出店舗"}
                Assert.Contains(strName, strShown)
            Next
            Assert.True(UI(Function() gFrmプリント範囲.chk1_1.Checked And gFrmプリント範囲.chk1_2.Checked And gFrmプリント範囲.chk1_3.Checked And gFrmプリント範囲.rbn2_3.Checked), "boxes ticked, 月次 chosen")
            Assert.Equal("部署別,店舗別,全店合計", UI(Function() String.Join(",", {gFrmプリント範囲.chk1_1.Text, gFrmプリント範囲.chk1_2.Text, gFrmプリント範囲.chk1_3.Text})))
            ' The enabled function keys must be exactly this set, read from the panel's per-key
            ' flags.
            Assert.Equal({1, 3, 5, 6, 7, 8, 13, 17}, Enumerable.Range(1, 24).Where(Function(k) gFrmプリント範囲.CntFP.mcntFPintF_FUNC(k)).ToArray())
        Finally
            [Stop]()
        End Try
        Assert.True(Ended(), "the program ends at F1")
    End Sub

    <Fact>
    Public Sub BrokenDefinition_ShowsMessage90AndEnds()
        ' The unclosed Xmlタイトル element makes the definition malformed XML.
        ResetFiles("<XmlData><Xmlタイトル>broken</XmlData>")
        ' Main is started directly rather than through Start, whose wait for the entry form would
        ' time out here.
        Dim thr As New Threading.Thread(AddressOf YD6021.mFrmYD6021.Main)
        thr.SetApartmentState(Threading.ApartmentState.STA)
        thr.Start()
        Dim strSeen As String = Nothing
        Answer(Function(f) f.GetType().Name.Contains("MessageBox"),
               Sub(f)
                   strSeen = MessageBoxText(f)
                   ' Closing the message box lets Main finish, which the thread join then
                   ' confirms.
                   f.Close()
               End Sub)
        Assert.Equal("ＸＭＬファイルが異常です。", strSeen)
        Assert.True(thr.Join(10000))
    End Sub
End Class
