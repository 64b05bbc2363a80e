' Turns dates into Japanese era names and era years, using JapaneseCalendar for the era number and
' year and a list of era names for the text. Each era-name method first compares the calendar's
' era count with the list length and returns a dash placeholder on mismatch, because the era
' number minus one indexes the list. String overloads parse "yyyyMMdd" or "yyyyMMddHHmmss" through
' ConvertString2Date and treat a Nothing (MinValue) date as failure.
Imports System
Imports System.Globalization

Public Class C_Date

    ''' <summary>
    ''' Era names in calendar order, oldest first, because era number n from JapaneseCalendar reads
    ''' entry n - 1.
    ''' </summary>
    Private _GengoList As New List(Of String)

    ''' <summary>
    ''' The supplied names are copied in order, and their count must equal the calendar's era count
    ''' or the era methods return placeholders.
    ''' </summary>
    Public Sub New(ByVal listGengo As List(Of String))
        Dim str As String
        For Each str In listGengo
            _GengoList.Add(str)
        Next
    End Sub

    ''' <summary>
    ''' The default list holds five eras. If the calendar reports a different era count, every era
    ''' method below returns its dash placeholder.
    ''' </summary>
    Public Sub New()
        _GengoList.Add("明治")
        _GengoList.Add("大正")
        _GengoList.Add("昭和")
        _GengoList.Add("平成")
        _GengoList.Add("令和")
    End Sub

    ''' <summary>
    ''' 日付から年号付き年を得る
    ''' </summary>
    Public Function GetGengoAndYear(ByVal day As DateTime, Optional ByVal isZeroFix As Boolean = True) As String
        Dim inDate As DateTime = day
        Dim jp As New Globalization.JapaneseCalendar()
        ' Without this guard, a list shorter than the era count would throw on the index below.
        If jp.Eras.Length <> _GengoList.Count Then Return "----"

        If isZeroFix Then
            ' For 2019-05-01 with the default list, the era is 5 and the year is 1, giving "令和01",
            ' or "令和1" without zero-fill.
            Return _GengoList(jp.GetEra(inDate) - 1) & jp.GetYear(inDate).ToString("00")
        Else
            Return _GengoList(jp.GetEra(inDate) - 1) & jp.GetYear(inDate).ToString
        End If
    End Function

    ''' <summary>
    ''' 日付から年号付き年を得るStr 
    ''' </summary>
    ''' <param name="day">YYYYMMDD + HHMMSS</param>
    Public Function GetGengoAndYear(ByVal day As String, Optional ByVal isZeroFix As Boolean = True) As String
        Dim jp As New Globalization.JapaneseCalendar()
        If jp.Eras.Length <> _GengoList.Count Then Return "----"
        Dim inDate As DateTime = ConvertString2Date(day)

        ' Comparing with Nothing tests for DateTime.MinValue, which the parser returns for a
        ' string of the wrong length.
        If Not inDate.Equals(Nothing) Then
            If isZeroFix Then
                Return _GengoList(jp.GetEra(inDate) - 1) & jp.GetYear(inDate).ToString("00")
            Else
                Return _GengoList(jp.GetEra(inDate) - 1) & jp.GetYear(inDate).ToString
            End If
        End If

        Return "----"
    End Function

    ''' <summary>
    ''' 年号を得る
    ''' </summary>
    Public Function GetGengo(ByVal day As DateTime) As String
        Dim jp As New Globalization.JapaneseCalendar()
        If jp.Eras.Length <> _GengoList.Count Then Return "--"

        If Not day.Equals(Nothing) Then
            Return _GengoList(jp.GetEra(day) - 1)
        End If

        Return "--"
    End Function

    ''' <summary>
    ''' 年号を得るStr
    ''' </summary>
    Public Function GetGengo(ByVal day As String) As String
        Dim jp As New Globalization.JapaneseCalendar()
        If jp.Eras.Length <> _GengoList.Count Then Return "--"

        Dim inDate As DateTime = ConvertString2Date(day)

        If Not inDate.Equals(Nothing) Then
            Return _GengoList(jp.GetEra(inDate) - 1)
        End If

        Return "--"
    End Function


    ''' <summary>
    ''' Get Gengo annual
    ''' </summary>
    Public Function GetGengoYear(ByVal inDate As DateTime) As Integer
        Dim jp As New Globalization.JapaneseCalendar()
        ' No list-size check is made here, since only the numeric year is read and the name list
        ' is not indexed.
        Return jp.GetYear(inDate)
    End Function

    ''' <summary>
    ''' Get Gengo annual String
    ''' </summary>
    Public Function GetGengoYear(ByVal strDate As String) As Integer
        Dim jp As New Globalization.JapaneseCalendar()
        If jp.Eras.Length <> _GengoList.Count Then Return 0

        Dim inDate As DateTime = ConvertString2Date(strDate)
        ' A date that fails to parse yields 0 rather than a year.
        If inDate.Equals(Nothing) Then Return 0

        Return jp.GetYear(inDate)
    End Function

    ''' <summary>
    ''' 文字列から日付型への変換
    ''' </summary>
    ''' <param name="strDate">8桁または14桁の数値文字列</param>
    ''' <returns>日付（変換失敗時はMinValue）</returns>
    Public Shared Function ConvertString2Date(ByVal strDate As String) As DateTime
        Dim ret As DateTime
        Dim cal As New Globalization.GregorianCalendar()

        ' The string length alone picks the layout; any length other than 8 or 14 is rejected.
        Select Case strDate.Length
            Case 8
                ' The substrings convert implicitly to integers, and an 8-digit date gets the time
                ' 00:00:01, so "20190501" becomes 2019-05-01 00:00:01.
                ret = cal.ToDateTime(strDate.Substring(0, 4), strDate.Substring(4, 2), strDate.Substring(6, 2), 0, 0, 1, 0)
            Case 14
                ret = cal.ToDateTime(strDate.Substring(0, 4), strDate.Substring(4, 2), strDate.Substring(6, 2), _
                strDate.Substring(8, 2), strDate.Substring(10, 2), strDate.Substring(12, 2), 0)
            Case Else
                ' Nothing for a DateTime is DateTime.MinValue, which the callers check for.
                ret = Nothing
        End Select

        Return ret
    End Function

End Class
