Imports System.Xml.Serialization

''' <summary>
''' 設定画面: the local printer (Xmlプリンター of the screen definition). OK writes it into the definition file and
''' shows it in the header; キャンセル changes nothing.
''' </summary>
Public Class FrmYD6021_設定
    Inherits Form

    Private lblPrinter As New Label With {.Text = "ローカル指定プリンター名", .Location = New Point(12, 15), .AutoSize = True}
    ''' <summary>
    ''' The ComboBox keeps the default editable style, so a name not in the list can be typed. Its
    ''' trimmed Text is what gets saved.
    ''' </summary>
    Private cmbPrinter As New ComboBox With {.Location = New Point(12, 40), .Width = 300}
    ''' <summary>
    ''' WithEvents lets btnOK_Click run. The button's DialogResult then closes the dialog once the
    ''' click has been handled.
    ''' </summary>
    Private WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(156, 80), .DialogResult = DialogResult.OK}
    Private btnCancel As New Button With {.Text = "キャンセル", .Location = New Point(237, 80), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.Text = gstrPGMID & "設定"
        Me.ClientSize = New Size(324, 115)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
        Me.Controls.AddRange({lblPrinter, cmbPrinter, btnOK, btnCancel})
        For Each strName As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cmbPrinter.Items.Add(strName)
        Next
        ' Setting Text instead of choosing an item shows the current name even when no installed
        ' printer has that name.
        cmbPrinter.Text = gstrPrinterNm
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim serializer As New XmlSerializer(GetType(mFrmYD6021.XmlData))
        ' The path depends on gFrmプリント範囲.mstr画面定義_File, so that form's field must be set before OK
        ' is pressed.
        Dim strFile As String = gstrAPL_PATH & gFrmプリント範囲.mstr画面定義_File
        Dim udtXml As mFrmYD6021.XmlData

        ' The whole definition is read and written back with only Xmlプリンター changed. Every other
        ' field makes the round trip through the same serializer, and Shift_JIS is used both ways.
        Using sr As New System.IO.StreamReader(strFile, Shift_JIS)
            udtXml = CType(serializer.Deserialize(sr), mFrmYD6021.XmlData)
        End Using
        udtXml.Xmlプリンター = cmbPrinter.Text.Trim
        Using sw As New System.IO.StreamWriter(strFile, False, Shift_JIS)
            serializer.Serialize(sw, udtXml)
        End Using

        ' The global and the header item 11 are updated only after the write returns. If reading
        ' or writing throws, both keep their old values.
        gstrPrinterNm = udtXml.Xmlプリンター
        gFrmプリント範囲.CntHP.mcntHP_NAME(11) = gstrPrinterNm
        gFrmプリント範囲.CntHP.mcntHP_Disp()
    End Sub

End Class
