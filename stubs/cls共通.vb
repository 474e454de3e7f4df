' Stand-in for the maker's common library cls共通, which can't be had.
' mCls日付管理 works on yyyyMMdd integers:
' - mint週開始 1 to 7 is Sunday to Saturday; mintStart週日付 is the latest day on or before
'   mintStartDate that falls on that weekday.
' - mint締日 is the closing day: 0 or 31 means month end, else a month's period runs from the day
'   after the previous month's closing day to its own (a closing day past a month's end is that
'   month's last day). mintStart月日付 is the first day of the period that holds mintStartDate,
'   mintEnd月日付 the last day of the period that holds mintEndDate.
' - mint期首 is the first month of the business year; mintStart年日付 is the first day of that
'   month's period in the business year that holds mintStartDate.
Namespace cls共通

    ''' <summary>The program only creates it.</summary>
    Public Class mClsＪＡＮ管理
    End Class

    Public Class mCls日付管理
        Public mint期首 As Integer
        Public mint締日 As Integer
        Public mint週開始 As Integer
        Public mintStartDate As Integer
        Public mintEndDate As Integer
        Public mintStart週日付 As Integer
        Public mintStart月日付 As Integer
        Public mintEnd月日付 As Integer
        Public mintStart年日付 As Integer

        ''' <summary>Sets mintStart週日付.</summary>
        Public Function Fnc日付範囲取得() As Boolean
            Dim dtm As Date = FncDate(mintStartDate)
            mintStart週日付 = FncInt(dtm.AddDays(-((dtm.DayOfWeek - (mint週開始 - 1) + 7) Mod 7)))
            Return True
        End Function

        ''' <summary>Sets mintStart月日付, mintEnd月日付 and mintStart年日付.</summary>
        Public Function Fnc年月範囲取得() As Boolean
            Dim dtmMonth As Date = FncPeriodMonth(FncDate(mintStartDate))
            mintStart月日付 = FncInt(FncClosing(dtmMonth.AddMonths(-1)).AddDays(1))
            mintEnd月日付 = FncInt(FncClosing(FncPeriodMonth(FncDate(mintEndDate))))
            Dim intYear As Integer = If(dtmMonth.Month >= mint期首, dtmMonth.Year, dtmMonth.Year - 1)
            mintStart年日付 = FncInt(FncClosing(DateSerial(intYear, mint期首 - 1, 1)).AddDays(1))
            Return True
        End Function

        ''' <summary>The closing day of the month that dtmMonth falls in.</summary>
        Private Function FncClosing(dtmMonth As Date) As Date
            Dim intLast As Integer = Date.DaysInMonth(dtmMonth.Year, dtmMonth.Month)
            Dim intDay As Integer = If(mint締日 = 0, intLast, Math.Min(mint締日, intLast))
            Return New Date(dtmMonth.Year, dtmMonth.Month, intDay)
        End Function

        ''' <summary>The first of the month whose period holds dtm.</summary>
        Private Function FncPeriodMonth(dtm As Date) As Date
            Dim dtmMonth As New Date(dtm.Year, dtm.Month, 1)
            Return If(dtm <= FncClosing(dtmMonth), dtmMonth, dtmMonth.AddMonths(1))
        End Function

        Private Shared Function FncDate(intDate As Integer) As Date
            Return New Date(intDate \ 10000, intDate \ 100 Mod 100, intDate Mod 100)
        End Function

        Private Shared Function FncInt(dtm As Date) As Integer
            Return dtm.Year * 10000 + dtm.Month * 100 + dtm.Day
        End Function
    End Class

End Namespace
