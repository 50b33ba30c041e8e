''' <summary>Decoder entry for a timestamp field.</summary>
Friend NotInheritable Class TimestampDecoderEntry : Implements IDecoderEntry

	''' <summary>
	''' setValue chooses this kind, and it decides only which timezone qualifier DisplayName adds to
	''' the name.
	''' </summary>
	Private m_kind As DateTimeKind = DateTimeKind.Unspecified
	Private ReadOnly m_name As String = String.Empty ' field name
	Private ReadOnly m_fmt As String = String.Empty ' how to render
	Private m_status As ParseStatus = ParseStatus.Success ' decode success?
	Private ReadOnly m_db As IRecordEntry ' the decoder
	Private ReadOnly m_tz As TimeZoneWrapper ' the timezone to use
	Private m_fval As String = String.Empty ' formatted value
	Private m_val As DateTime ' value stored as DateTime

	''' <summary>Creates a decoder entry.</summary>
	Public Sub New(ByVal name As String, ByVal db As IRecordEntry, ByVal tz As TimeZoneWrapper, ByVal fmt As String)
		Me.m_name = name
		Me.m_db = db
		Me.m_tz = tz
		Me.m_fmt = fmt
		' Status, text and value are all computed once here, so later changes to the record entry
		' are not reflected.
		Me.setValue()
	End Sub

	''' <summary>Name with possible timezone qualifier.</summary>
	Public ReadOnly Property DisplayName() As String Implements IDecoderEntry.DisplayName
		Get
			' Unspecified means either a value with no zone or one already converted to an
			' explicit offset, so the bare name is used.
			Select Case Me.m_kind
				Case DateTimeKind.Unspecified
					Return Me.m_name
				Case DateTimeKind.Utc
					Return String.Format(DCRes.Global_TimestampUTC, Me.m_name)
				Case DateTimeKind.Local
					Return String.Format(DCRes.Global_TimestampLocal, Me.m_name)
				Case Else
					Return Me.m_name
			End Select
		End Get
	End Property
	''' <summary>Formatted field value.</summary>
	Public ReadOnly Property FormattedValue() As String Implements IDecoderEntry.FormattedValue
		Get
			Return Me.m_fval
		End Get
	End Property
	''' <summary>Whether the field was decoded successfully.</summary>
	Public ReadOnly Property Status() As ParseStatus Implements IDecoderEntry.Status
		Get
			Return Me.m_status
		End Get
	End Property
	''' <summary>Raw field value.</summary>
	Public ReadOnly Property Value() As DateTime Implements IDecoderEntry.Value
		Get
			Return Me.m_val
		End Get
	End Property

	''' <summary>String representation.</summary>
	Public Overrides Function ToString() As String
		Return Me.m_fval
	End Function

	' set the field value
	Private Sub setValue()
		' The entry's status is taken from the record entry first, and a failed extraction leaves
		' an empty string and MinValue.
		Me.m_status = Me.m_db.GetStatus()
		If Me.m_status = ParseStatus.Failed Then
			' bad extraction
			Me.m_fval = String.Empty
			Me.m_val = DateTime.MinValue
			Return
		End If

		' try a conversion if we can
		Select Case Me.m_db.GetMoment().Kind
			Case DateTimeKind.Unspecified
				Select Case Me.m_db.GetInfo()
					Case ValueKind.DateTimeBits
						Dim ldt As DateTime = Me.m_db.GetMoment()
						Me.m_kind = DateTimeKind.Unspecified
						Me.m_fval = ldt.ToString(Me.m_fmt)
						Me.m_val = ldt
					Case ValueKind.BcdDateTime
						' This cast relies on a BcdDateTime info meaning the entry is a
						' BcdDateTimeField; any other type makes DirectCast throw outside a Try.
						Dim f As BcdDateTimeField = DirectCast(Me.m_db, BcdDateTimeField)
						If f.GetHasUtcOffset() Then
							Me.m_kind = DateTimeKind.Unspecified
							Try
								' DateTimeOffset rejects offsets that are not whole minutes or lie
								' beyond 14 hours, and the Catch turns that into Failed.
								Dim dto As New DateTimeOffset(f.GetMoment(), f.GetUtcOffset())
								Me.m_fval = dto.ToString(Me.m_fmt)
								Me.m_val = dto.DateTime
							Catch
								Me.m_status = ParseStatus.Failed
								Me.m_fval = String.Empty
								Me.m_val = DateTime.MinValue
							End Try
						Else
							' With no stored offset the BCD moment is shown as it stands and
							' labelled local.
							Me.m_kind = DateTimeKind.Local
							Me.m_fval = Me.m_db.GetMoment().ToString(Me.m_fmt)
							Me.m_val = Me.m_db.GetMoment()
						End If
					Case Else
						' just display the local one
						Me.m_kind = DateTimeKind.Local
						Dim ldt As DateTime = Me.m_db.GetMoment()
						Me.m_fval = ldt.ToString(Me.m_fmt)
						Me.m_val = ldt
				End Select
			Case DateTimeKind.Utc
				' With no target timezone the UTC moment is formatted unchanged and labelled UTC.
				If (Me.m_tz Is Nothing) Then
					' display UTC
					Me.m_kind = DateTimeKind.Utc
					Dim utc As DateTime = Me.m_db.GetMoment()
					Me.m_fval = utc.ToString(Me.m_fmt)
					Me.m_val = utc
				Else
					' convert to the chosen timezone
					Me.m_kind = DateTimeKind.Unspecified
					Try
						Dim tzs As DateTime = Me.m_tz.ConvertToZone(Me.m_db.GetMoment())
						' The offset is looked up for the UTC instant itself, so daylight saving
						' is applied per moment: 12:00 UTC in a zone at +02:00 that day becomes
						' 14:00 with offset +02:00.
						Dim dto As New DateTimeOffset(tzs, Me.m_tz.GetTimeZoneInfo().GetUtcOffset(Me.m_db.GetMoment()))
						Me.m_fval = dto.ToString(Me.m_fmt)
						Me.m_val = dto.DateTime
					Catch
						Me.m_status = ParseStatus.Failed
						Me.m_fval = String.Empty
						Me.m_val = DateTime.MinValue
					End Try
				End If
			Case Else
				' db is showing Local...
		End Select

	End Sub

End Class
