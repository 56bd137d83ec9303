Namespace Global.Frmプリント範囲

    ''' <summary>
    ''' ヘッダーパネル: 0 表題, 1 プログラム名, 2 バージョン, 3-10 店舗・端末・担当者の見出しと値, 11 プリンター。
    ''' </summary>
    Public Class cntHeader
        Inherits UserControl

        ''' <summary>
        ''' Indexes follow the class summary. Only mcntHP_Disp copies these to the labels.
        ''' </summary>
        Public mcntHP_NAME(11) As String
        Private mlbl(11) As Label

        Public Sub New()
            Size = New Size(1024, 95)
            Dock = DockStyle.Top
            BackColor = Color.FromArgb(224, 224, 224)
            For i = 0 To 11
                mlbl(i) = New Label
                ' Every label sizes itself to its text, except label 0, which is switched back
                ' below.
                mlbl(i).AutoSize = True
                Controls.Add(mlbl(i))
            Next
            mlbl(0).AutoSize = False
            ' Label 0 spans the full width and stretches with the panel, so the title stays
            ' centered.
            mlbl(0).SetBounds(0, 26, 1024, 36)
            mlbl(0).Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            mlbl(0).TextAlign = ContentAlignment.MiddleCenter
            mlbl(0).Font = New Font(Font.FontFamily, 18, FontStyle.Bold)
            mlbl(1).Location = New Point(10, 6)
            mlbl(2).Location = New Point(300, 6)
            For i = 3 To 10
                ' Labels 3-10 form heading/value pairs: pairs sit 170 px apart and each value is
                ' 75 px right of its heading. For example, i = 6 is pair 1's value, so x = 10 +
                ' 170 + 75 = 255.
                mlbl(i).Location = New Point(10 + ((i - 3) \ 2) * 170 + ((i - 3) Mod 2) * 75, 70)
            Next
            mlbl(11).Location = New Point(700, 70)
        End Sub

        Public Sub mcntHP_Init()
            ' Clears all twelve texts to Nothing. The labels change only at the next mcntHP_Disp.
            ReDim mcntHP_NAME(11)
        End Sub

        Public Sub mcntHP_Disp()
            For i = 0 To 11
                mlbl(i).Text = mcntHP_NAME(i)
            Next
        End Sub
    End Class

End Namespace
