''' <summary>
''' 日付管理クラス: the week, month, quarter and year periods that hold mintStartDate, as yyyyMMdd
''' integers. A month period runs from the day after the previous closing day (締日) to the closing
''' day and is named by the month it ends in; 締日 0 or past the month's last day means month end.
''' Quarters (3 months) and the year (12 months) are counted from the business month 期首.
''' Example (期首 5, 締日 25, 2026/12/10): month 2026/11/26-12/25, quarter 2026/10/26-2027/01/25,
''' year 2026/04/26-2027/04/25.
''' </summary>
Public Class clsDateControl
    Public mint週開始 As Integer        '週開始曜日 0:日曜 1:月曜
    Public mint期首 As Integer          '期首月
    Public mint締日 As Integer          '締日
    Public mintStartDate As Integer     '基準日 yyyyMMdd
    Public mintEndDate As Integer
    Public mintStart週日付 As Integer
    Public mintEnd週日付 As Integer
    Public mintStart月日付 As Integer
    Public mintEnd月日付 As Integer
    Public mintStart４半日付 As Integer
    Public mintEnd４半日付 As Integer
    Public mintStart年日付 As Integer
    Public mintEnd年日付 As Integer

    '週: the seven days from the last week start day on or before the date
    Public Sub Fnc日付範囲取得()
        Dim datD As Date = FncDate(mintStartDate)
        Dim datS As Date = datD.AddDays(-((CInt(datD.DayOfWeek) - mint週開始 + 7) Mod 7))
        mintStart週日付 = FncInt(datS)
        mintEnd週日付 = FncInt(datS.AddDays(6))
    End Sub

    '月・４半期・年: months are numbered year * 12 + month - 1
    Public Sub Fnc年月範囲取得()
        Dim datD As Date = FncDate(mintStartDate)
        Dim intM As Integer = datD.Year * 12 + datD.Month - 1
        ' A date after this month's closing day belongs to the next month's period.
        If datD > Fnc締日(intM) Then intM += 1
        Dim intOff As Integer = (intM Mod 12 + 1 - mint期首 + 12) Mod 12     '期首からの月数
        mintStart月日付 = FncInt(Fnc締日(intM - 1).AddDays(1))
        mintEnd月日付 = FncInt(Fnc締日(intM))
        mintStart４半日付 = FncInt(Fnc締日(intM - (intOff Mod 3) - 1).AddDays(1))
        mintEnd４半日付 = FncInt(Fnc締日(intM - (intOff Mod 3) + 2))
        mintStart年日付 = FncInt(Fnc締日(intM - intOff - 1).AddDays(1))
        mintEnd年日付 = FncInt(Fnc締日(intM - intOff + 11))
    End Sub

    '締日 of month number intM
    Private Function Fnc締日(ByVal intM As Integer) As Date
        Dim intY As Integer = intM \ 12
        Dim intMM As Integer = intM Mod 12 + 1
        Dim intLast As Integer = Date.DaysInMonth(intY, intMM)
        If mint締日 <= 0 Or mint締日 > intLast Then
            Return New Date(intY, intMM, intLast)
        End If
        Return New Date(intY, intMM, mint締日)
    End Function

    Private Function FncDate(ByVal intDate As Integer) As Date
        Return New Date(intDate \ 10000, (intDate \ 100) Mod 100, intDate Mod 100)
    End Function

    Private Function FncInt(ByVal datD As Date) As Integer
        Return datD.Year * 10000 + datD.Month * 100 + datD.Day
    End Function
End Class
