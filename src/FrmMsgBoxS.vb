''' <summary>
''' SKELETON
''' </summary>
Public Class FrmMsgBoxS
    Inherits Form

    Public Sub sub_MSG_Disp(ByVal intNO As Integer, ByVal lngSUB As Long, ByVal blnFlag1 As Boolean, ByVal blnFlag2 As Boolean, ByVal strText As String)
    End Sub
End Class
