''' <summary>
''' SKELETON
''' </summary>
Public Class mFrmRptPrint
    Inherits Form
End Class
