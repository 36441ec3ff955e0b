''' <summary>
''' The week and month periods of the typed date, as yyyymmdd integers: the week runs Monday to
''' Sunday, the month from its first to its last day.
''' </summary>
Public Class cls日付管理
    Public mintStart週日付 As Integer
    Public mintEnd週日付 As Integer
    Public mintStart月日付 As Integer
    Public mintEnd月日付 As Integer

    Public Sub sub期間設定(ByVal dtm日付 As Date)
        Dim dtm週初 = dtm日付.AddDays(-((dtm日付.DayOfWeek + 6) Mod 7))
        Dim dtm月初 = New Date(dtm日付.Year, dtm日付.Month, 1)
        mintStart週日付 = fnc日付数値(dtm週初)
        mintEnd週日付 = fnc日付数値(dtm週初.AddDays(6))
        mintStart月日付 = fnc日付数値(dtm月初)
        mintEnd月日付 = fnc日付数値(dtm月初.AddMonths(1).AddDays(-1))
    End Sub

    Private Shared Function fnc日付数値(ByVal dtm As Date) As Integer
        Return dtm.Year * 10000 + dtm.Month * 100 + dtm.Day
    End Function
End Class
