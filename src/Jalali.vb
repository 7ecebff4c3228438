Imports System.Globalization

Namespace Global.Tools

    ''' <summary>
    ''' Solar (Jalali) and Gregorian dates as 8-digit yyyyMMdd text. The callers pass a format word
    ''' ("SHORT", "short" or "long") and hand every result to FDate, so each format gives
    ''' yyyyMMdd.
    ''' </summary>
    Public Class Jalali

        Private Shared ReadOnly pCalendar As New PersianCalendar

        Public Shared Function JToday(ByVal aFormat As String) As String
            Return JalaliDate(Today.ToString("yyyyMMdd", CultureInfo.InvariantCulture), aFormat)
        End Function

        ''' <summary>Throws when aGregorian is not a date.</summary>
        Public Shared Function JalaliDate(ByVal aGregorian As String, ByVal aFormat As String) As String
            Dim aDate As Date = Date.ParseExact(aGregorian, "yyyyMMdd", CultureInfo.InvariantCulture)
            Return pCalendar.GetYear(aDate).ToString("0000") & pCalendar.GetMonth(aDate).ToString("00") & pCalendar.GetDayOfMonth(aDate).ToString("00")
        End Function

        ''' <summary>Throws when aJalali is not a date.</summary>
        Public Shared Function GregorianDate(ByVal aJalali As String, ByVal aFormat As String) As String
            If aJalali.Length <> 8 Then Throw New FormatException(aJalali)
            Dim aDate As Date = pCalendar.ToDateTime(Integer.Parse(aJalali.Substring(0, 4)), Integer.Parse(aJalali.Substring(4, 2)), Integer.Parse(aJalali.Substring(6, 2)), 0, 0, 0, 0)
            Return aDate.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Writes yyyyMMdd as yyyy/MM/dd; other text comes back as it is.</summary>
        Public Shared Function FDate(ByVal aDate As String) As String
            If aDate.Length <> 8 Then Return aDate
            Return aDate.Substring(0, 4) & "/" & aDate.Substring(4, 2) & "/" & aDate.Substring(6, 2)
        End Function

    End Class

End Namespace
