' Stand-in for the report engine DataDynamics.ActiveReports (not served), written from its callers
' RptYD6021_Out and mFrmRptPrint: the report controls. Positions and sizes are in inches.
Namespace DataDynamics.ActiveReports

    Public Enum SummaryRunning
        None
        Group
        All
    End Enum

    Public Class ARControl
        Public Name As String
        Public Visible As Boolean = True
        Public Left As Single
        Public Top As Single
        Public Width As Single
        Public Height As Single
        Public Text As String = ""
        Public DataField As String = ""     '項目名（値を表示）
        Public Align As String = ""         'Left / Center / Right
        Public Size As Single = 8           'ポイント
        Public Bold As Boolean
    End Class

    Public Class Label
        Inherits ARControl
    End Class

    Public Class TextBox
        Inherits ARControl
        Public SummaryRunning As SummaryRunning
        Public SummaryGroup As String = ""  'このグループヘッダーの範囲で DataField を合計
        Public SummaryType As String = ""   'PageCount: 頁番号（SummaryRunning=All）/ 総頁数
    End Class

    Public Class Line
        Inherits ARControl
        Public X1 As Single
        Public Y1 As Single
        Public X2 As Single
        Public Y2 As Single
    End Class

    Public Class ControlCollection
        Inherits System.Collections.ObjectModel.Collection(Of ARControl)
        Default Public Overloads ReadOnly Property Item(ByVal strName As String) As ARControl
            Get
                For Each c As ARControl In Me
                    If c.Name = strName Then Return c
                Next
                Return Nothing
            End Get
        End Property
    End Class

End Namespace
