Imports Xunit

''' <summary>The period rules that the report's date bounds rest on (cls日付管理).</summary>
Public Class PeriodTests
    Private Shared Function Period(ByVal intDate As Integer, ByVal int週開始 As Integer, ByVal int期首 As Integer, ByVal int締日 As Integer) As cls日付管理.mcls日付管理
        Dim p As New cls日付管理.mcls日付管理 With {.mint週開始 = int週開始, .mint期首 = int期首, .mint締日 = int締日, .mintStartDate = intDate, .mintEndDate = intDate}
        p.Fnc日付範囲取得()
        p.Fnc年月範囲取得()
        Return p
    End Function

    <Fact>
    Public Sub WeekStartsOnItsStartDay()
        ' 2026/12/15 is a Tuesday: a Sunday week is 13-19, a Wednesday week 9-15
        Dim p = Period(20261215, 1, 4, 0)
        Assert.Equal({20261213, 20261219}, {p.mintStart週日付, p.mintEnd週日付})
        p = Period(20261215, 4, 4, 0)
        Assert.Equal({20261209, 20261215}, {p.mintStart週日付, p.mintEnd週日付})
    End Sub

    <Fact>
    Public Sub MonthClosesOnTheClosingDay()
        Assert.Equal({20261121, 20261220}, {Period(20261220, 1, 4, 20).mintStart月日付, Period(20261220, 1, 4, 20).mintEnd月日付})
        Assert.Equal({20261221, 20270120}, {Period(20261221, 1, 4, 20).mintStart月日付, Period(20261221, 1, 4, 20).mintEnd月日付})
        ' closing day 0 is the month end; 30 in February is its last day
        Assert.Equal({20261201, 20261231}, {Period(20261215, 1, 4, 0).mintStart月日付, Period(20261215, 1, 4, 0).mintEnd月日付})
        Assert.Equal({20270131, 20270228}, {Period(20270215, 1, 4, 30).mintStart月日付, Period(20270215, 1, 4, 30).mintEnd月日付})
    End Sub

    <Fact>
    Public Sub QuarterAndYearCountFromTheFiscalStartAcrossTheYearEnd()
        Dim p = Period(20270110, 1, 4, 0)
        Assert.Equal({20270101, 20270331}, {p.mintStart４半日付, p.mintEnd４半日付})
        Assert.Equal({20260401, 20270331}, {p.mintStart年日付, p.mintEnd年日付})
        ' closing on the 20th: 2026/12/25 belongs to January's closing month
        p = Period(20261225, 1, 4, 20)
        Assert.Equal({20261221, 20270320}, {p.mintStart４半日付, p.mintEnd４半日付})
        Assert.Equal({20260321, 20270320}, {p.mintStart年日付, p.mintEnd年日付})
        p = Period(20261215, 1, 10, 0)
        Assert.Equal({20261001, 20261231}, {p.mintStart４半日付, p.mintEnd４半日付})
        Assert.Equal({20261001, 20270930}, {p.mintStart年日付, p.mintEnd年日付})
    End Sub
End Class
