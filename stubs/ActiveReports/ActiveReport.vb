' Stand-in for the report engine DataDynamics.ActiveReports (not served), written from its callers
' RptYD6021_Out and mFrmRptPrint: the report. LoadLayout reads the plain XML layout (sections with
' their controls, attributes named as the fields of the classes); Run raises the report's events
' and lays the sections out onto Document.Pages (A4 landscape, inches).
Imports System.Xml

Namespace DataDynamics.ActiveReports

    Public Class ActiveReport
        Public Class FetchEventArgs
            Inherits EventArgs
            Public EOF As Boolean
        End Class

        Public ReadOnly Sections As New SectionCollection
        Public ReadOnly Fields As New FieldCollection
        Public ReadOnly Document As New Document
        Public Event DataInitialize As EventHandler
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Private Const msngMargin As Single = 0.4F
        Private mpg As Page                                 '作成中の頁
        Private msngY As Single                             '次のセクションの位置
        Private mdicVal As Dictionary(Of String, Object)   '表示する項目の値
        Private ReadOnly mdicSum As New Dictionary(Of ARControl, Decimal)   'グループ合計
        Private ReadOnly mlstTotal As New List(Of PageItem)                 '総頁数の欄
        Private ReadOnly mlstH As New List(Of Section)      'グループヘッダー（外側から）
        Private ReadOnly mlstF As New List(Of Section)      'mlstF(i) が mlstH(i) を閉じる

        '#### レイアウト読込（埋め込みリソースの XML）
        Public Sub LoadLayout(ByVal t As Type, ByVal strResource As String)
            Dim xdoc As New XmlDocument
            Using st As IO.Stream = t.Assembly.GetManifestResourceStream(strResource)
                xdoc.Load(st)
            End Using
            Sections.Clear()
            For Each xs As XmlElement In xdoc.DocumentElement.SelectNodes("*")
                Dim sec As Section = CType(NewOf(xs.Name), Section)
                SetAttrs(sec, xs)
                For Each xc As XmlElement In xs.SelectNodes("*")
                    Dim c As ARControl = CType(NewOf(xc.Name), ARControl)
                    SetAttrs(c, xc)
                    sec.Controls.Add(c)
                Next
                Sections.Add(sec)
            Next
        End Sub

        Private Shared Function NewOf(ByVal strType As String) As Object
            Return Activator.CreateInstance(GetType(Section).Assembly.GetType("DataDynamics.ActiveReports." & strType, True))
        End Function

        Private Shared Sub SetAttrs(ByVal obj As Object, ByVal x As XmlElement)
            For Each a As XmlAttribute In x.Attributes
                Dim fi As Reflection.FieldInfo = obj.GetType.GetField(a.Name)
                If fi.FieldType.IsEnum Then
                    fi.SetValue(obj, [Enum].Parse(fi.FieldType, a.Value))
                Else
                    fi.SetValue(obj, Convert.ChangeType(a.Value, fi.FieldType, Globalization.CultureInfo.InvariantCulture))
                End If
            Next
        End Sub

        '#### 実行: DataInitialize、EOF まで FetchData、各セクションを Format して頁に配置
        Public Sub Run()
            Dim dicPrev As Dictionary(Of String, Object) = Nothing
            Dim intLv As Integer
            Dim dtl As Section = Nothing

            Document.Pages.Clear()
            mpg = Nothing
            mlstTotal.Clear()
            mlstH.Clear()
            mlstF.Clear()
            For Each s As Section In Sections
                If TypeOf s Is GroupHeader Then mlstH.Add(s)
                If TypeOf s Is GroupFooter Then mlstF.Insert(0, s)
                If TypeOf s Is Detail Then dtl = s
            Next
            Dim objKey(mlstH.Count) As Object

            ' Of the library's report events, this stub raises only DataInitialize, FetchData and
            ' each section's Format; ReportStart and ReportEnd never fire here.
            RaiseEvent DataInitialize(Me, EventArgs.Empty)
            mdicVal = Values()
            Do
                Dim e As New FetchEventArgs
                RaiseEvent FetchData(Me, e)
                ' 値の変わった一番外側のグループから閉じて開き直す（EOF は全部閉じる）
                intLv = 0
                If Not e.EOF AndAlso dicPrev IsNot Nothing Then
                    intLv = mlstH.Count
                    For i As Integer = mlstH.Count - 1 To 0 Step -1
                        If Not Object.Equals(objKey(i), Fields(mlstH(i).DataField).Value) Then intLv = i
                    Next
                End If
                If dicPrev IsNot Nothing Then
                    mdicVal = dicPrev           'フッターは前の行の値で
                    For i As Integer = mlstF.Count - 1 To intLv Step -1
                        Place(mlstF(i))
                    Next
                End If
                If e.EOF Then Exit Do

                mdicVal = Values()
                For i As Integer = intLv To mlstH.Count - 1
                    objKey(i) = mdicVal(mlstH(i).DataField)
                    For Each c As TextBox In SumBoxes()
                        If c.SummaryGroup = mlstH(i).Name Then mdicSum(c) = 0
                    Next
                    Place(mlstH(i))
                Next
                For Each c As TextBox In SumBoxes()
                    Dim strV As String = Convert.ToString(mdicVal(c.DataField))
                    If IsNumeric(strV) Then mdicSum(c) = mdicSum(c) + CDec(strV)
                Next
                Place(dtl)
                dicPrev = mdicVal
            Loop
            If mpg Is Nothing Then NewPage()
            EndPage()
            For Each it As PageItem In mlstTotal
                it.Text = CStr(Document.Pages.Count)
            Next
        End Sub

        Private Function Values() As Dictionary(Of String, Object)
            Dim dic As New Dictionary(Of String, Object)
            For Each kv As KeyValuePair(Of String, Field) In Fields.mdic
                dic(kv.Key) = kv.Value.Value
            Next
            Return dic
        End Function

        Private Iterator Function SumBoxes() As IEnumerable(Of TextBox)
            For Each s As Section In Sections
                For Each c As ARControl In s.Controls
                    If TypeOf c Is TextBox AndAlso CType(c, TextBox).SummaryGroup <> "" Then Yield CType(c, TextBox)
                Next
            Next
        End Function

        '#### セクション配置（Bind: 値の表示と Format → 入らなければ改頁 → 描画）
        Private Sub Place(ByVal sec As Section)
            Bind(sec)
            If mpg Is Nothing Then NewPage()
            ' Sections keep a fixed Height here and never grow with their text. The only page
            ' break is when the next section would reach the page footer, without the library's
            ' CanGrow, KeepTogether or NewPage handling.
            If msngY + sec.Height > Page.Height - msngMargin - Sections("PageFooter").Height Then
                EndPage()
                NewPage()
                For Each s As Section In mlstH
                    If s.Repeat AndAlso s IsNot sec Then Bind(s) : Draw(s)
                Next
            End If
            Draw(sec)
        End Sub

        Private Sub Bind(ByVal sec As Section)
            For Each c As ARControl In sec.Controls
                If mdicSum.ContainsKey(c) Then
                    ' Group sums are always shown as #,##0 in this stub, whatever is set on the
                    ' box, while the library formats them with the TextBox's OutputFormat.
                    c.Text = Microsoft.VisualBasic.Format(mdicSum(c), "#,##0")
                ElseIf c.DataField <> "" AndAlso mdicVal.ContainsKey(c.DataField) Then
                    c.Text = Convert.ToString(mdicVal(c.DataField))
                End If
            Next
            sec.OnFormat()
        End Sub

        Private Sub NewPage()
            mpg = New Page
            Document.Pages.Add(mpg)
            msngY = msngMargin
            Bind(Sections("PageHeader"))
            Draw(Sections("PageHeader"))
        End Sub

        Private Sub EndPage()
            Dim sec As Section = Sections("PageFooter")
            Bind(sec)
            msngY = Page.Height - msngMargin - sec.Height
            Draw(sec)
        End Sub

        '見えるコントロールを頁に描く
        Private Sub Draw(ByVal sec As Section)
            If Not sec.BackColor.IsEmpty AndAlso sec.Height > 0 Then
                mpg.Items.Add(New PageItem With {.Kind = 2, .X = msngMargin, .Y = msngY, .W = Page.Width - msngMargin * 2, .H = sec.Height, .Color = sec.BackColor})
            End If
            For Each c As ARControl In sec.Controls
                If Not c.Visible Then Continue For
                If TypeOf c Is Line Then
                    Dim l As Line = CType(c, Line)
                    mpg.Items.Add(New PageItem With {.Kind = 1, .X = msngMargin + l.X1, .Y = msngY + l.Y1, .W = msngMargin + l.X2, .H = msngY + l.Y2})
                    Continue For
                End If
                Dim it As New PageItem With {.X = msngMargin + c.Left, .Y = msngY + c.Top, .W = c.Width, .H = c.Height,
                                             .Text = c.Text, .Size = c.Size, .Bold = c.Bold, .Align = c.Align}
                If TypeOf c Is TextBox AndAlso CType(c, TextBox).SummaryType = "PageCount" Then
                    If CType(c, TextBox).SummaryRunning = SummaryRunning.None Then mlstTotal.Add(it) Else it.Text = CStr(Document.Pages.Count)
                End If
                mpg.Items.Add(it)
            Next
            msngY += sec.Height
        End Sub

    End Class

End Namespace
