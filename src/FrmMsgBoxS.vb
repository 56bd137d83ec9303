''' <summary>
''' メッセージボックス: メッセージ番号の文言を表示し、OK（Enter またはクリック）で閉じる。
''' </summary>
Public Class FrmMsgBoxS
    Inherits Form

    Private lblMsg As New Label
    Private btnOK As New Button

    ''' <summary>
    ''' Builds a fixed-size modal box with the label across the top and OK below it. OK is the
    ''' AcceptButton, so Enter closes the box with DialogResult.OK. The caption is gstrPGMID as it
    ''' stands when the box is constructed.
    ''' </summary>
    Public Sub New()
        Text = gstrPGMID
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(400, 130)
        lblMsg.SetBounds(12, 12, 376, 60)
        lblMsg.TextAlign = ContentAlignment.MiddleCenter
        btnOK.SetBounds(155, 86, 90, 30)
        btnOK.Text = "OK"
        btnOK.DialogResult = DialogResult.OK
        AcceptButton = btnOK
        Controls.AddRange(New Control() {lblMsg, btnOK})
    End Sub

    '############################################################################
    '#　機能： メッセージ表示（intNO, lngSUB の文言 + strText、モーダル）
    '############################################################################
    Public Sub sub_MSG_Disp(ByVal intNO As Integer, ByVal lngSUB As Long, ByVal blnFlag1 As Boolean, ByVal blnFlag2 As Boolean, ByVal strText As String)
        ' strText is shown alone unless FncGET_MSG returns True. In that case the fetched
        ' mstrMsg_1 is put directly in front of it, with no separator.
        lblMsg.Text = strText
        If gobjCommDB.FncGET_MSG(intNO, lngSUB) = True Then
            lblMsg.Text = gobjCommDB.mstrMsg_1 & strText
        End If
        ShowDialog()
        ' The form disposes itself once the dialog returns, so each instance can show only one
        ' message.
        Dispose()
    End Sub
End Class
