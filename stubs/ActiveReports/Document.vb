' Stand-in for the report engine DataDynamics.ActiveReports (not served), written from its callers
' RptYD6021_Out and mFrmRptPrint: the pages a run makes, drawn on screen (System.Drawing), written
' as PDF (PDFsharp, Japanese text in the embedded IPAGothic font), and "printed" by a printer
' stand-in that writes the pages to PRINTER\<printer name>.pdf under the start-up folder.
Imports PdfSharp.Drawing

Namespace DataDynamics.ActiveReports

    Public Class PageItem
        Public Kind As Integer          '0: 文字 1: 線（X,Y から W,H まで）2: 背景
        Public X As Single              'インチ
        Public Y As Single
        Public W As Single
        Public H As Single
        Public Text As String = ""
        Public Size As Single = 8
        Public Bold As Boolean
        Public Align As String = ""
        Public Color As Color
    End Class

    Public Class Page
        ''' <summary>
        ''' Every page has this one fixed size in this stub; in the library the size comes from the
        ''' report's page settings.
        ''' </summary>
        Public Const Width As Single = 11.69F   'A4 横
        Public Const Height As Single = 8.27F
        Public Const FontName As String = "IPAGothic"
        Public ReadOnly Items As New List(Of PageItem)

        '描かれた文字（上から、左から）
        Public ReadOnly Property Texts As List(Of String)
            Get
                Return Items.Where(Function(it) it.Kind = 0).Select(Function(it) it.Text).ToList
            End Get
        End Property

        Public Function ToImage(ByVal sngDpi As Single) As Bitmap
            Dim bmp As New Bitmap(CInt(Width * sngDpi), CInt(Height * sngDpi))
            bmp.SetResolution(sngDpi, sngDpi)
            Using g As Graphics = Graphics.FromImage(bmp), sf As New StringFormat(StringFormatFlags.NoWrap)
                g.Clear(Color.White)
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                sf.LineAlignment = StringAlignment.Center
                For Each it As PageItem In Items
                    Dim rc As New RectangleF(it.X * sngDpi, it.Y * sngDpi, it.W * sngDpi, it.H * sngDpi)
                    Select Case it.Kind
                        Case 0
                            sf.Alignment = If(it.Align = "Right", StringAlignment.Far, If(it.Align = "Center", StringAlignment.Center, StringAlignment.Near))
                            Using f As New Font(FontName, it.Size, If(it.Bold, FontStyle.Bold, FontStyle.Regular))
                                g.DrawString(it.Text, f, Brushes.Black, rc, sf)
                            End Using
                        Case 1
                            g.DrawLine(Pens.Black, rc.X, rc.Y, rc.Width, rc.Height)
                        Case 2
                            Using br As New SolidBrush(it.Color)
                                g.FillRectangle(br, rc)
                            End Using
                    End Select
                Next
            End Using
            Return bmp
        End Function

        Friend Sub ToPdf(ByVal g As XGraphics)
            For Each it As PageItem In Items
                Dim rc As New XRect(it.X * 72, it.Y * 72, it.W * 72, it.H * 72)
                Select Case it.Kind
                    Case 0
                        Dim fmt As XStringFormat = If(it.Align = "Right", XStringFormats.CenterRight, If(it.Align = "Center", XStringFormats.Center, XStringFormats.CenterLeft))
                        g.DrawString(it.Text, New XFont(FontName, it.Size, If(it.Bold, XFontStyleEx.Bold, XFontStyleEx.Regular)), XBrushes.Black, rc, fmt)
                    Case 1
                        g.DrawLine(XPens.Black, rc.X, rc.Y, rc.Width, rc.Height)
                    Case 2
                        g.DrawRectangle(New XSolidBrush(XColor.FromArgb(it.Color.ToArgb)), rc)
                End Select
            Next
        End Sub
    End Class

    Public Class Document
        Public ReadOnly Pages As New List(Of Page)

        'PDF 書出し
        Public Sub ExportPdf(ByVal strFile As String)
            If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then
                PdfSharp.Fonts.GlobalFontSettings.FontResolver = New IpaFontResolver
            End If
            Using pdf As New PdfSharp.Pdf.PdfDocument
                For Each pg As Page In Pages
                    Dim pp As PdfSharp.Pdf.PdfPage = pdf.AddPage()
                    pp.Width = XUnit.FromInch(Page.Width)
                    pp.Height = XUnit.FromInch(Page.Height)
                    Using g As XGraphics = XGraphics.FromPdfPage(pp)
                        pg.ToPdf(g)
                    End Using
                Next
                pdf.Save(strFile)
            End Using
        End Sub

        'プリンター（スタンドイン）: 起動フォルダー\PRINTER\<プリンター名>.pdf（名前なしは既定のプリンター DEFAULT）
        Public Sub Print(ByVal strPrinter As String)
            If String.IsNullOrEmpty(strPrinter) Then strPrinter = "DEFAULT"
            For Each ch As Char In IO.Path.GetInvalidFileNameChars
                strPrinter = strPrinter.Replace(ch, "_"c)
            Next
            Dim strDir As String = IO.Path.Combine(Application.StartupPath, "PRINTER")
            IO.Directory.CreateDirectory(strDir)
            ExportPdf(IO.Path.Combine(strDir, strPrinter & ".pdf"))
        End Sub
    End Class

    'PDF の文字はすべて IPAGothic（Debian: fonts-ipafont-gothic）で埋め込む
    Friend Class IpaFontResolver
        Implements PdfSharp.Fonts.IFontResolver
        Public Function ResolveTypeface(ByVal familyName As String, ByVal bold As Boolean, ByVal italic As Boolean) As PdfSharp.Fonts.FontResolverInfo Implements PdfSharp.Fonts.IFontResolver.ResolveTypeface
            Return New PdfSharp.Fonts.FontResolverInfo("IPAGothic", bold, False)
        End Function
        Public Function GetFont(ByVal faceName As String) As Byte() Implements PdfSharp.Fonts.IFontResolver.GetFont
            Return IO.File.ReadAllBytes("/usr/share/fonts/opentype/ipafont-gothic/ipag.ttf")
        End Function
    End Class

End Namespace
