''' <summary>
''' SKELETON
''' </summary>
Public Class FrmYD6021_設定
    Inherits Form
End Class
