Namespace Global.Frmプリント範囲

    ''' <summary>
    ''' ファンクションキーパネル: メッセージ行、進捗バー、キー 1-12（F1-F12）と 13-24（Shift+F1-F12）。
    ''' 有効なキーのクリックで FP_Click(キー番号) を通知する。
    ''' </summary>
    Public Class cntFunction
        Inherits UserControl

        ''' <summary>
        ''' Raised with key number 1-24, and only for a key whose mcntFPintF_FUNC entry is True.
        ''' </summary>
        Public Event FP_Click(ByVal intKey As Integer)

        ''' <summary>
        ''' These arrays are indexed 1-24 to match the keys. Element 0 is never read.
        ''' </summary>
        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        ''' <summary>
        ''' Lower line of the key text. An enabled key with no lower name is still shown blank.
        ''' </summary>
        Public mcntFPstrB_NAME(24) As String
        ''' <summary>
        ''' Color.Empty entries fall back to a white background and black text.
        ''' </summary>
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        ''' <summary>
        ''' Read only by cntsubFP_Disp(6), which clamps both values.
        ''' </summary>
        Public mcntFPintPbar(1) As Integer      '0:最大値 1:現在値
        Public mcntFPstrMsg As String

        Private lblMsg As New Label
        Private pbrBar As New ProgressBar
        ''' <summary>
        ''' Element 0 stays Nothing. The constructor creates labels 1-24.
        ''' </summary>
        Private mlblKey(24) As Label

        Public Sub New()
            Size = New Size(1024, 112)
            Dock = DockStyle.Bottom
            BackColor = Color.FromArgb(224, 224, 224)
            lblMsg.SetBounds(4, 2, 1016, 24)
            lblMsg.BorderStyle = BorderStyle.Fixed3D
            lblMsg.BackColor = Color.White
            lblMsg.TextAlign = ContentAlignment.MiddleLeft
            pbrBar.SetBounds(4, 29, 1016, 10)
            Controls.AddRange(New Control() {lblMsg, pbrBar})
            For i = 1 To 24
                mlblKey(i) = New Label
                ' Keys sit 82 px apart in groups of four, with 8 px extra between groups. Row 0 (y
                ' 43) holds F1-F12 and row 1 (y 77) holds Shift+F1-F12. For example, i = 5 is
                ' column 4, so x = 8 + 328 + 8 = 344.
                mlblKey(i).SetBounds(8 + ((i - 1) Mod 12) * 82 + (((i - 1) Mod 12) \ 4) * 8, 43 + ((i - 1) \ 12) * 34, 80, 32)
                mlblKey(i).BorderStyle = BorderStyle.Fixed3D
                mlblKey(i).TextAlign = ContentAlignment.MiddleCenter
                ' The Tag carries the key number back to subKey_Click.
                mlblKey(i).Tag = i
                AddHandler mlblKey(i).Click, AddressOf subKey_Click
                Controls.Add(mlblKey(i))
            Next
        End Sub

        Private Sub subKey_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' Tag is read late-bound as the key number, which indexes the flag array.
            If mcntFPintF_FUNC(sender.Tag) = True Then
                RaiseEvent FP_Click(sender.Tag)
            End If
        End Sub

        Public Sub mcntFP_Init()
            ' ReDim without Preserve resets every entry to False, Nothing or Color.Empty. Nothing
            ' is redrawn until cntsubFP_Disp is called, and the progress values stay as they are.
            ReDim mcntFPintF_FUNC(24)
            ReDim mcntFPstrL_NAME(24)
            ReDim mcntFPstrB_NAME(24)
            ReDim mcntFPcolBColor(24)
            ReDim mcntFPcolFColor(24)
            mcntFPstrMsg = ""
        End Sub

        '############################################################################
        '#　機能： 表示　1:キー 5:メッセージ 6:進捗バー
        '############################################################################
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1
                    For i = 1 To 24
                        ' A key shows only when it has both the flag and a lower name.
                        If mcntFPintF_FUNC(i) = True And mcntFPstrB_NAME(i) <> "" Then
                            mlblKey(i).Text = IIf(i > 12, "Shift+", "") & Trim(mcntFPstrL_NAME(i)) & vbCrLf & mcntFPstrB_NAME(i)
                            mlblKey(i).BackColor = IIf(mcntFPcolBColor(i).IsEmpty, Color.White, mcntFPcolBColor(i))
                            mlblKey(i).ForeColor = IIf(mcntFPcolFColor(i).IsEmpty, Color.Black, mcntFPcolFColor(i))
                        Else
                            mlblKey(i).Text = ""
                            mlblKey(i).BackColor = Color.Gainsboro
                        End If
                    Next
                Case 5
                    lblMsg.Text = mcntFPstrMsg
                Case 6
                    ' Maximum is set before Value so that the clamp uses the new range: with max
                    ' 10, a current value of 15 becomes 10 and -3 becomes 0.
                    pbrBar.Maximum = Math.Max(mcntFPintPbar(0), 0)
                    pbrBar.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), pbrBar.Maximum)
            End Select
        End Sub
    End Class

End Namespace
