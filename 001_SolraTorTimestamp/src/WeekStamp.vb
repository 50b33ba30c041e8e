' Converts between labels such as "24-03 (1 of 7)" and dates. A year starts on the first Saturday
' on or after 1 July, and YY names the calendar year after that start. Weeks are counted from 1,
' and days run Saturday=1 through Friday=7. Parse sets both the source text and the date, while
' FormatLabel only sets the label text.
Imports System.Text.RegularExpressions

Friend NotInheritable Class WeekStamp
	Private _dt As DateTime
	Private _value As String = String.Empty

	Public Sub New()
	End Sub

	Public Function GetWeekDate() As DateTime
		Return _dt
	End Function

	Public Function GetSource() As String
		Return _value
	End Function

	Public Sub Parse(value As String)
		If String.IsNullOrEmpty(value) Then Throw New ArgumentNullException("value")

		' The pattern is not anchored, so the label may sit inside longer text. The whole input is
		' still kept as the source.
		Dim matchResult As Match = Regex.Match(value, "([0-9]{2})-([0-9]{2}) \(([0-9]) of 7\)")

		If Not matchResult.Success Then Throw New ArgumentException("value")

		Dim ynum, wnum, dnum As Integer
		' The regex guarantees digits here, so the ignored TryParse results always succeed.
		Int32.TryParse(matchResult.Groups(1).Value, ynum)
		' 81 to 99 map to the 1900s and 00 to 80 map to the 2000s, so "24" becomes 2024.
		If ynum > 80 Then
			ynum += 1900
		Else
			ynum += 2000
		End If

		Int32.TryParse(matchResult.Groups(2).Value, wnum)
		If wnum < 1 OrElse wnum > 53 Then Throw New ArgumentException("value")

		Int32.TryParse(matchResult.Groups(3).Value, dnum)
		' The regex accepts 0, 8 and 9, which are rejected only here.
		If dnum < 1 OrElse dnum > 7 Then Throw New ArgumentException("value")

		' Every check has passed before either field is set, so a failed Parse leaves the instance
		' unchanged.
		_value = value
		' For "24-01 (1 of 7)" the search starts at 1 July 2023, which is already a Saturday, so
		' it returns 2023-07-01.
		_dt = New DateTime(ynum - 1, 7, 1)
		_dt = _dt.AddDays(-1)
		Do : _dt = _dt.AddDays(1)
		Loop Until _dt.DayOfWeek = DayOfWeek.Saturday
		_dt = _dt.AddDays(((wnum - 1) * 7) + (dnum - 1))
	End Sub

	Public Sub FormatLabel(dt As DateTime)
		Try
			Dim fy1 As DateTime = GetFirstSaturday(dt)
			Dim y As Integer = (fy1.Year + 1) Mod 100
			Dim d As TimeSpan = dt - fy1
			' For 2023-07-15 the year start is 2023-07-01, 14 days earlier, so w=3. That date is a
			' Saturday, giving "24-03 (1 of 7)".
			Dim w As Integer = CInt(Math.Floor(d.TotalDays / 7)) + 1
			Dim n As Integer = GetDayOrderNumber(dt)

			_value = String.Format("{0:00}-{1:00} ({2} of 7)", y, w, n)
		Catch
			Throw
		End Try
	End Sub

	Friend Shared Function TryParse(value As String, ByRef result As WeekStamp) As Boolean
		Try
			' If result is Nothing, the NullReferenceException is caught and False is returned.
			result.Parse(value)
		Catch ex As Exception
			Return False
		End Try

		Return True
	End Function

	Private Function GetFirstSaturday(dt As DateTime) As DateTime
		Dim fst1 As DateTime = GetFirstSaturday(dt.Year)
		' Dates before this year's first July Saturday fall in the year that started the previous
		' July. For example, 2024-03-10 belongs to the year that started on 2023-07-01.
		If DateTime.Compare(dt, fst1) >= 0 Then
			Return fst1
		End If

		fst1 = GetFirstSaturday(dt.Year - 1)

		Return fst1
	End Function

	Private Function GetFirstSaturday(year As Integer) As DateTime
		Dim dt As New DateTime(year, 7, 1)
		dt = dt.AddDays(-1)
		Do : dt = dt.AddDays(1)
		Loop Until dt.DayOfWeek = DayOfWeek.Saturday

		Return dt
	End Function

	Private Function GetDayOrderNumber(dt As DateTime) As Integer
		Select Case dt.DayOfWeek
			Case DayOfWeek.Saturday : Return 1
			Case DayOfWeek.Sunday : Return 2
			Case DayOfWeek.Monday : Return 3
			Case DayOfWeek.Tuesday : Return 4
			Case DayOfWeek.Wednesday : Return 5
			Case DayOfWeek.Thursday : Return 6
			Case DayOfWeek.Friday : Return 7
		End Select

		Return 0
	End Function
End Class
