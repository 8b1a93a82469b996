''' <summary>
''' 日付管理：mintStartDate (yyyymmdd) を含む週・月・４半期・年の範囲を求める。
''' 月は締日（0 かその月の日数以上は月末）で締め、４半期と年は期首の月から数える。
''' </summary>
Public Class mcls日付管理
    ''' <summary>週の開始曜日（1:日曜 … 7:土曜）</summary>
    Public mint週開始 As Integer = 1
    ''' <summary>期首の月（1〜12）</summary>
    Public mint期首 As Integer = 4
    ''' <summary>締日（0 は月末）</summary>
    Public mint締日 As Integer = 0

    Public mintStartDate As Integer
    Public mintEndDate As Integer

    Public mintStart週日付 As Integer
    Public mintEnd週日付 As Integer
    Public mintStart月日付 As Integer
    Public mintEnd月日付 As Integer
    Public mintStart４半日付 As Integer
    Public mintEnd４半日付 As Integer
    Public mintStart年日付 As Integer
    Public mintEnd年日付 As Integer

    Private Shared Function fncDate(ByVal intYMD As Integer) As Date
        ' Splits yyyymmdd by integer division, so 20240315 gives year 2024, month 3, day 15. An
        ' impossible date such as 20240230 throws from the Date constructor.
        Return New Date(intYMD \ 10000, (intYMD \ 100) Mod 100, intYMD Mod 100)
    End Function

    Private Shared Function fncYMD(ByVal dte As Date) As Integer
        Return dte.Year * 10000 + dte.Month * 100 + dte.Day
    End Function

    ''' <summary>締めの月（年, 月）の締日。月末締めか、その月に無い日ならその月の末日。</summary>
    Private Function fnc締日(ByVal intYear As Integer, ByVal intMonth As Integer) As Date
        Dim dteFirst As New Date(intYear, intMonth, 1)
        Dim intLast As Integer = Date.DaysInMonth(intYear, intMonth)
        ' Day 0, a negative day, or a day at or past the month's length all close on the last day.
        ' For example, 締日 31 in February 2024 gives 29 February, because 31 >= 29.
        If mint締日 <= 0 OrElse mint締日 >= intLast Then
            Return dteFirst.AddDays(intLast - 1)
        End If
        Return dteFirst.AddDays(mint締日 - 1)
    End Function

    ''' <summary>締めの月の最初の日と最後の日</summary>
    Private Sub sub月範囲(ByVal dteMonth As Date, ByRef dteFrom As Date, ByRef dteTo As Date)
        Dim dtePrev As Date = dteMonth.AddMonths(-1)
        ' A closing month runs from the day after the previous month's closing day to this month's
        ' closing day. With 締日 20, the March range is 21 February to 20 March.
        dteFrom = fnc締日(dtePrev.Year, dtePrev.Month).AddDays(1)
        dteTo = fnc締日(dteMonth.Year, dteMonth.Month)
    End Sub

    ''' <summary>週の範囲（mint週開始 の曜日から７日）</summary>
    Public Sub Fnc日付範囲取得()
        Dim dte As Date = fncDate(mintStartDate)
        Dim int開始 As Integer = If(mint週開始 >= 1 AndAlso mint週開始 <= 7, mint週開始, 1)
        ' Weekday returns 1 for Sunday through 7 for Saturday. A Wednesday (4) with the week
        ' starting Monday (2) steps back (4 - 2 + 7) Mod 7 = 2 days, so the week runs Monday to
        ' Sunday.
        Dim intBack As Integer = (Weekday(dte) - int開始 + 7) Mod 7
        mintStart週日付 = fncYMD(dte.AddDays(-intBack))
        mintEnd週日付 = fncYMD(dte.AddDays(6 - intBack))
    End Sub

    ''' <summary>月（締日で締める）・４半期・年（期首から）の範囲</summary>
    Public Sub Fnc年月範囲取得()
        Dim dte As Date = fncDate(mintStartDate)
        ' 日付を含む締めの月
        Dim dteMonth As New Date(dte.Year, dte.Month, 1)
        ' A date after this month's closing day belongs to the next closing month. With 締日 20, 25
        ' March falls in the April period, 21 March to 20 April.
        If dte > fnc締日(dte.Year, dte.Month) Then dteMonth = dteMonth.AddMonths(1)

        Dim dteFrom As Date
        Dim dteTo As Date
        sub月範囲(dteMonth, dteFrom, dteTo)
        mintStart月日付 = fncYMD(dteFrom)
        mintEnd月日付 = fncYMD(dteTo)

        ' 期首からの月数（0〜11）
        Dim int期首 As Integer = If(mint期首 >= 1 AndAlso mint期首 <= 12, mint期首, 1)
        ' With 期首 4 and an August period, the offset is 4. The year therefore starts at April, and
        ' the quarter starts 4 Mod 3 = 1 month back, at July.
        Dim intOffset As Integer = (dteMonth.Month - int期首 + 12) Mod 12
        Dim dteYear As Date = dteMonth.AddMonths(-intOffset)
        Dim dteQuarter As Date = dteMonth.AddMonths(-(intOffset Mod 3))

        sub月範囲(dteQuarter, dteFrom, dteTo)
        mintStart４半日付 = fncYMD(dteFrom)
        ' The quarter ends at the close of its third closing month and the year at the close of
        ' its twelfth, so both ranges follow the same 締日 rule as single months.
        sub月範囲(dteQuarter.AddMonths(2), dteFrom, dteTo)
        mintEnd４半日付 = fncYMD(dteTo)

        sub月範囲(dteYear, dteFrom, dteTo)
        mintStart年日付 = fncYMD(dteFrom)
        sub月範囲(dteYear.AddMonths(11), dteFrom, dteTo)
        mintEnd年日付 = fncYMD(dteTo)
    End Sub
End Class
