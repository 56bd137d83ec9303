Imports System.IO
Imports YD6021.ModYD6021_Main

''' <summary>Job 1: the start. Load reads the settings, opens the database and the definition; Shown opens the entry form.</summary>
Public Class StartTests

    <Fact>
    Public Sub Start_WritesDefinitionAndShowsEntryForm()
        Try
            Start()
            Assert.True(File.Exists(DefinitionFile))
            Assert.Equal("YD6021  払出大分類一覧表", UI(Function() gFrmプリント範囲.Text))
            Assert.Equal(1, gintIni会社)
        Finally
            [Stop]()
        End Try
        Assert.True(Ended())
    End Sub

    <Fact>
    Public Sub BrokenDefinition_ShowsMessage90AndEnds()
        ResetFiles("<XmlData><Xmlタイトル>broken</XmlData>")
        Dim thr As New Threading.Thread(AddressOf YD6021.mFrmYD6021.Main)
        thr.SetApartmentState(Threading.ApartmentState.STA)
        thr.Start()
        Dim strSeen As String = Nothing
        Answer(Function(f) f.GetType().Name.Contains("MessageBox"),
               Sub(f)
                   strSeen = MessageBoxText(f)
                   f.Close()
               End Sub)
        Assert.Equal("ＸＭＬファイルが異常です。", strSeen)
        Assert.True(thr.Join(10000))
    End Sub
End Class
