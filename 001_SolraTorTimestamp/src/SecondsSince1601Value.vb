''' <summary>
''' Converts between a Date and a count of seconds since midnight UTC on 1 January 1601. Record
''' converts the moment to UTC through the zone wrapper and stores the rounded count as a Long
''' payload. Load reads a possibly fractional number back into a UTC moment. Both record success in
''' the status field, and a failed load keeps the previous moment.
''' </summary>
Friend NotInheritable Class SecondsSince1601Value
	Implements IRecordEntry

	Private mPayload As Object
	Private mStatus As ParseStatus
	Private mInfo As ValueKind
	Private mMoment As Date

	Public Sub New()
		SetInfo(ValueKind.SecondsSince1601)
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
		' CDbl runs before LoadValue's Try, so a value that cannot convert to Double throws to the
		' caller.
		LoadValue(CDbl(value))
	End Sub

	Public Sub Record(ByVal moment As Date, ByVal zone As TimeZoneWrapper) Implements IRecordEntry.Record
		SetPayload(SaveValue(moment, zone))
	End Sub

	Private Sub LoadValue(ByVal nSeconds As Double)
		Dim epoch As New Date(1601, 1, 1, 0, 0, 0, DateTimeKind.Utc)
		Try
			Me.mStatus = ParseStatus.ValueOK
			' Fractional seconds are kept: 3600.5 gives 01:00:00.500 on 1 January 1601. A result
			' outside the Date range sets KO.
			Me.mMoment = epoch.AddSeconds(nSeconds)
		Catch
			Me.mStatus = ParseStatus.KO
		End Try
	End Sub

	Private Function SaveValue(ByVal moment As Date, ByVal zone As TimeZoneWrapper) As Long
		Dim num As Long
		Dim elapsed As TimeSpan
		Dim epoch As New Date(1601, 1, 1, 0, 0, 0, DateTimeKind.Utc)
		' CLng rounds the elapsed seconds to nearest with halves to even, so 01:00:00.6 UTC gives
		' 3601 and exactly 0.5 gives 0. On any exception, 0 is returned with KO.
		Try
			' Local/Zulu Time
			moment = zone.ConvertToUtc(moment)
			' time elapsed [January 1, 1601 (midnight UTC/GMT)]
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
