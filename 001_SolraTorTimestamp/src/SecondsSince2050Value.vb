''' <summary>
''' Converts between a Date and a signed count of seconds relative to midnight UTC on 1 January
''' 2050, negative for earlier moments. Record converts the moment to UTC through the zone wrapper
''' and stores the rounded count as a Long payload. Load turns a whole-number count back into a UTC
''' moment. Both record success in the status field.
''' </summary>
Friend NotInheritable Class SecondsSince2050Value
	Implements IRecordEntry

	Private mPayload As Object
	Private mStatus As ParseStatus
	Private mInfo As ValueKind
	Private mMoment As Date

	Public Sub New()
		SetInfo(ValueKind.SecondsSince2050)
	End Sub

	Public Function GetPayload() As Object Implements IRecordEntry.GetPayload
		Return mPayload
	End Function

	Public Sub SetPayload(ByVal value As Object) Implements IRecordEntry.SetPayload
		mPayload = value
	End Sub

	Public Function GetStatus() As ParseStatus Implements IRecordEntry.GetStatus
		Return mStatus
	End Function

	Public Sub SetStatus(ByVal value As ParseStatus) Implements IRecordEntry.SetStatus
		mStatus = value
	End Sub

	Public Function GetInfo() As ValueKind Implements IRecordEntry.GetInfo
		Return mInfo
	End Function

	Public Sub SetInfo(ByVal value As ValueKind) Implements IRecordEntry.SetInfo
		mInfo = value
	End Sub

	Public Function GetMoment() As Date Implements IRecordEntry.GetMoment
		Return mMoment
	End Function

	Public Sub SetMoment(ByVal value As Date) Implements IRecordEntry.SetMoment
		mMoment = value
	End Sub

	Public Sub Load(ByVal value As Object) Implements IRecordEntry.SetValue
		' CLng rounds a fractional input to whole seconds. It runs outside LoadValue's Try, so a
		' value that cannot convert throws to the caller.
		LoadValue(CLng(value))
	End Sub

	Public Sub Record(ByVal moment As Date, ByVal zone As TimeZoneWrapper) Implements IRecordEntry.Record
		SetPayload(SaveValue(moment, zone))
	End Sub

	Private Sub LoadValue(ByVal nSeconds As Long)
		Dim epoch As New Date(2050, 1, 1, 0, 0, 0, DateTimeKind.Utc)
		Try
			Me.mStatus = ParseStatus.ValueOK
			' For example -60 gives 23:59:00 UTC on 31 December 2049; a count beyond the Date
			' range sets KO and keeps the previous moment.
			Me.mMoment = epoch.AddSeconds(nSeconds)
		Catch
			Me.mStatus = ParseStatus.KO
		End Try
	End Sub

	Private Function SaveValue(ByVal moment As Date, ByVal zone As TimeZoneWrapper) As Long
		Dim num As Long
		Dim elapsed As TimeSpan
		Dim epoch As New Date(2050, 1, 1, 0, 0, 0, DateTimeKind.Utc)
		' CLng rounds the elapsed seconds to nearest with halves to even. On any exception, 0 is
		' returned with KO, so the payload alone cannot tell a failure from the epoch.
		Try
			' Local/Zulu Time
			moment = zone.ConvertToUtc(moment)
			' time elapsed [January 01, 2050]
			elapsed = moment - epoch
			' Elapsed Time
			num = CLng(elapsed.TotalSeconds)
			Me.mStatus = ParseStatus.ValueOK
		Catch
			Me.mStatus = ParseStatus.KO
		End Try
		Return num
	End Function

End Class
