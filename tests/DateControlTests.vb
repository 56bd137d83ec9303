''' <summary>The period ranges that subDate_SET takes from clsDateControl (週, 月次, ４半期, 年次).</summary>
Public Class DateControlTests

    Private Function Ranges(intDate As Integer, int週開始 As Integer, int期首 As Integer, int締日 As Integer) As Integer()
        Dim obj As New YD6021.clsDateControl With {.mint週開始 = int週開始, .mint期首 = int期首, .mint締日 = int締日, .mintStartDate = intDate}
        obj.Fnc日付範囲取得()
        obj.Fnc年月範囲取得()
        Return {obj.mintStart週日付, obj.mintEnd週日付, obj.mintStart月日付, obj.mintEnd月日付,
                obj.mintStart４半日付, obj.mintEnd４半日付, obj.mintStart年日付, obj.mintEnd年日付}
    End Function

    <Fact>
    Public Sub Ranges_FollowWeekStartClosingDayAndBusinessYear()
        Assert.Equal({20261207, 20261213, 20261126, 20261225, 20261026, 20270125, 20260426, 20270425}, Ranges(20261210, 1, 5, 25))
    End Sub

    <Fact>
    Public Sub DateAfterClosingDay_BelongsToNextMonthPeriod()
        ' Sunday start; the 27th is past the 25th, so business month 1 (quarter 11-1, same business year).
        Assert.Equal({20261227, 20270102, 20261226, 20270125, 20261026, 20270125, 20260426, 20270425}, Ranges(20261227, 0, 5, 25))
    End Sub

    <Fact>
    Public Sub ClosingDayZero_MeansMonthEnd()
        Assert.Equal({20261228, 20270103, 20261201, 20261231, 20261001, 20261231, 20260101, 20261231}, Ranges(20261231, 1, 1, 0))
    End Sub
End Class
