Imports System.IO
Imports System.Threading
Imports Mono.Data.Sqlite
Imports YD6021.ModYD6021_Main

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the real program (mFrmYD6021.Main) on its own UI thread in this folder, which is its start-up folder,
''' with fresh settings and database, and drives its forms from that thread.
''' </summary>
Public Module Harness
    Public ReadOnly StartDir As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly Shift_JIS As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
    Public ReadOnly DefinitionFile As String = Path.Combine(StartDir, "INI", "YD6021_払出大分類一覧表.xml")
    Public ReadOnly SettingsFile As String = Path.Combine(StartDir, "INI", "初期設定.xml")
    Private mthrUI As Thread

    ''' <summary>Fresh settings file and database (plus any extra SQL); the definition file is removed unless its text is given.</summary>
    Public Sub ResetFiles(Optional strDefinition As String = Nothing, Optional strSQL As String = Nothing)
        Directory.CreateDirectory(Path.Combine(StartDir, "DB"))
        File.Copy(Path.Combine(StartDir, "seed", "初期設定.xml"), SettingsFile, True)
        File.Delete(DefinitionFile)
        If strDefinition IsNot Nothing Then File.WriteAllText(DefinitionFile, strDefinition, Shift_JIS)
        Dim strDB As String = Path.Combine(StartDir, "DB", "YD6021.db")
        File.Delete(strDB)
        Using cnn As New SqliteConnection("Data Source=" & strDB)
            cnn.Open()
            For Each strText In {File.ReadAllText(Path.Combine(StartDir, "seed", "schema.sql")), File.ReadAllText(Path.Combine(StartDir, "seed", "sample_data.sql")), strSQL}
                If strText Is Nothing Then Continue For
                Using cmd As New SqliteCommand(strText, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>Reads the program's database directly.</summary>
    Public Function Query(strSQL As String) As DataTable
        Dim dt As New DataTable
        Using cnn As New SqliteConnection("Data Source=" & Path.Combine(StartDir, "DB", "YD6021.db"))
            cnn.Open()
            Using da As New SqliteDataAdapter(strSQL, cnn)
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    ''' <summary>Starts the program as Main does and waits for the entry form.</summary>
    Public Sub Start(Optional strDefinition As String = Nothing, Optional strSQL As String = Nothing)
        ResetFiles(strDefinition, strSQL)
        mthrUI = New Thread(AddressOf YD6021.mFrmYD6021.Main)
        mthrUI.SetApartmentState(ApartmentState.STA)
        mthrUI.Start()
        WaitUntil(Function() gFrmプリント範囲 IsNot Nothing AndAlso gFrmプリント範囲.Visible, "the entry form")
        ' Mono may run an invoked call in the middle of the form's Load: wait until Shown (Mono's shown_raised).
        Dim fld = GetType(Form).GetField("shown_raised", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        WaitUntil(Function() UI(Function() CBool(fld.GetValue(gFrmプリント範囲))), "the entry form's Shown")
    End Sub

    ''' <summary>True when the program's UI thread has ended within the time.</summary>
    Public Function Ended(Optional intMs As Integer = 10000) As Boolean
        Return mthrUI.Join(intMs)
    End Function

    Public Sub WaitUntil(fnc As Func(Of Boolean), strWhat As String, Optional intMs As Integer = 20000)
        Dim sw = Stopwatch.StartNew()
        Do Until fnc()
            If sw.ElapsedMilliseconds > intMs Then Throw New TimeoutException("waiting for " & strWhat)
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>Runs code on the program's UI thread and returns its result.</summary>
    Public Function UI(Of T)(fnc As Func(Of T)) As T
        Return CType(gFrmプリント範囲.Invoke(fnc), T)
    End Function

    Public Sub UI(act As Action)
        gFrmプリント範囲.Invoke(act)
    End Sub

    ''' <summary>Runs code on the UI thread without waiting (it may open a dialog); the event is set when it returns.</summary>
    Public Function BeginUI(act As Action) As ManualResetEvent
        Dim ev As New ManualResetEvent(False)
        gFrmプリント範囲.BeginInvoke(New Action(Sub()
                                                   Try
                                                       act()
                                                   Finally
                                                       ev.Set()
                                                   End Try
                                               End Sub))
        Return ev
    End Function

    ''' <summary>Presses a function key (1-24) on the entry form without waiting.</summary>
    Public Function Press(intKey As Integer) As ManualResetEvent
        Dim frm = gFrmプリント範囲
        Return BeginUI(Sub() frm.subFkey_Press(intKey))
    End Function

    ''' <summary>Clicks a control as the user would (without waiting).</summary>
    Public Function Click(ctl As Control) As ManualResetEvent
        Return BeginUI(Sub() ctl.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty}))
    End Function

    ''' <summary>Text of the default definition file with one line's flag changed (e.g. Xml店舗 to 0011).</summary>
    Public Function DefinitionWithFlag(strElement As String, strFlag As String) As String
        Dim xml As New Xml.XmlDocument
        xml.Load(New StringReader(DefaultDefinition()))
        Dim node = xml.DocumentElement(strElement)
        Dim f() As String = node.InnerText.Split(","c)
        f(2) = strFlag
        node.InnerText = String.Join(",", f)
        Return xml.OuterXml
    End Function

    ''' <summary>The definition file as the program writes it when it is missing.</summary>
    Public Function DefaultDefinition() As String
        Start()
        [Stop]()
        Return File.ReadAllText(DefinitionFile, Shift_JIS)
    End Function

    ''' <summary>Waits for an open form that matches, then runs the action on it on the UI thread.</summary>
    Public Sub Answer(fnc As Func(Of Form, Boolean), act As Action(Of Form), Optional intMs As Integer = 20000)
        Dim frm As Form = Nothing
        WaitUntil(Function()
                      Try
                          frm = Application.OpenForms.Cast(Of Form)().ToArray().FirstOrDefault(Function(f) f.Visible AndAlso f.IsHandleCreated AndAlso fnc(f))
                      Catch ex As InvalidOperationException
                          ' the list changed while it was read: read it again
                      End Try
                      Return frm IsNot Nothing
                  End Function, "a dialog", intMs)
        frm.Invoke(New Action(Sub() act(frm)))
    End Sub

    ''' <summary>Answers the save dialog with a file name, or cancels it when the name is Nothing.</summary>
    Public Sub AnswerFileDialog(strFile As String)
        Answer(Function(f) f.GetType().Name = "DialogForm",
               Sub(f)
                   Dim cmb = f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType() Is GetType(ComboBox))
                   If strFile Is Nothing Then
                       f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Cancel").PerformClick()
                   Else
                       cmb.Text = strFile
                       f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                   End If
               End Sub)
    End Sub

    ''' <summary>The text of a message box (Mono's message box form keeps it in msgbox_text).</summary>
    Public Function MessageBoxText(frm As Form) As String
        Return CStr(frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm))
    End Function

    ''' <summary>The pages of a report preview window once it shows them, else Nothing.</summary>
    Public Function ViewerDocument(frm As Form) As DataDynamics.ActiveReports.Document
        If Not TypeOf frm Is YD6021.mFrmRptPrint Then Return Nothing
        Dim ctl = frm.Controls.Find("Viewer1", True)
        Return If(ctl.Length = 0, Nothing, CType(ctl(0), DataDynamics.ActiveReports.Viewer).Document)
    End Function

    ''' <summary>The message line of the function-key panel.</summary>
    Public Function MessageLine() As String
        Return UI(Function() gFrmプリント範囲.CntFP.mcntFPstrMsg)
    End Function

    ''' <summary>Ends the program with F1 if it still runs.</summary>
    Public Sub [Stop]()
        If mthrUI IsNot Nothing AndAlso mthrUI.IsAlive AndAlso gFrmプリント範囲 IsNot Nothing Then
            Press(1)
        End If
        If mthrUI IsNot Nothing Then mthrUI.Join(10000)
    End Sub
End Module
