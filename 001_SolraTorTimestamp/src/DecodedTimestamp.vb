' Wraps one timestamp codec as a display entry. The constructor stores the name, codec, optional
' zone converter and format, then SetValue reads the codec once and caches the text, the DateTime
' value and a kind label. Later changes to the codec are not picked up. DisplayName decorates the
' name from the cached kind.
Imports Timestamp = SolraTor.Timestamp

Friend NotInheritable Class DecodedTimestamp
    Implements Timestamp.IDecoderEntry

#Region "Private Fields"
    Private ReadOnly _name As String = String.Empty
    Private ReadOnly _format As String = String.Empty
    Private _status As ConversionStatus = ConversionStatus.Success
    Private ReadOnly _decoder As ITimestampCodec
    Private ReadOnly _converter As TimeConverter
    Private _formattedValue As String = String.Empty
    Private _value As DateTime
    ''' <summary>
    ''' SetValue sets this kind label, and DisplayName reads it. It stays Unspecified when the value
    ''' is unknown or already formatted with an explicit offset.
    ''' </summary>
    Private _kind As DateTimeKind = DateTimeKind.Unspecified
#End Region

    Public Sub New(ByVal name As String, ByVal codec As ITimestampCodec, ByVal converter As TimeConverter, ByVal format As String)
        _name = name
        _decoder = codec
        _converter = converter
        _format = format

        SetValue()
    End Sub

    Public ReadOnly Property DisplayName As String Implements Timestamp.IDecoderEntry.DisplayName
        Get
            ' Utc and Local pass the name into a decoded format string. Unspecified gives the bare
            ' name, and the final return does the same for any value outside the enum.
            Select Case _kind
                Case DateTimeKind.Unspecified
                    Return _name

                Case DateTimeKind.Utc
                    Return String.Format(StringDecoder.GetString(705272457), _name)

                Case DateTimeKind.Local
                    Return String.Format(StringDecoder.GetString(705272505), _name)

            End Select

            Return _name
        End Get
    End Property

    Public ReadOnly Property FormattedValue As String Implements Timestamp.IDecoderEntry.FormattedValue
        Get
            Return _formattedValue
        End Get
    End Property

    Public ReadOnly Property Status As ConversionStatus Implements Timestamp.IDecoderEntry.Status
        Get
            Return _status
        End Get
    End Property

    Public ReadOnly Property Value As Date Implements Timestamp.IDecoderEntry.Value
        Get
            Return _value
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return _formattedValue
    End Function

    Private Sub SetValue()
        _status = _decoder.State

        ' An unknown codec state ends here with empty text. Value then falls back to the DateTime
        ' default.
        If _status = ConversionStatus.Unknown Then
            _formattedValue = String.Empty
            _value = Nothing
            Return
        End If

        ' This branches on the Kind of the decoded DateTime. A Local timestamp matches no case, so
        ' the entry keeps empty text and the default Value while Status still reports the codec's
        ' state.
        Select Case _decoder.Timestamp.Kind
            Case DateTimeKind.Utc
                ' Without a converter, the UTC instant is shown unchanged and labelled Utc. With
                ' one, it is moved into the converter's zone and formatted with an offset, so no
                ' zone label is added.
                If _converter Is Nothing Then
                    _kind = DateTimeKind.Utc
                    Dim ts As Date = _decoder.Timestamp
                    _formattedValue = ts.ToString(_format)
                    _value = ts
                Else
                    _kind = DateTimeKind.Unspecified

                    Try
                        Dim ts As Date = _converter.ConvertToZone(_decoder.Timestamp)
                        ' The offset is looked up for the original UTC instant, not the converted
                        ' one. If DateTimeOffset rejects the pair, the catch marks the entry
                        ' Unknown.
                        Dim dto As New DateTimeOffset(ts, _converter.GetTimeZoneInfo().GetUtcOffset(_decoder.Timestamp))
                        _formattedValue = dto.ToString(_format)
                        _value = dto.DateTime
                    Catch
                        _status = ConversionStatus.Unknown
                        _formattedValue = String.Empty
                        _value = Nothing
                    End Try
                End If

            Case DateTimeKind.Unspecified
                ' Unspecified timestamps are handled by codec format. HFSPlus may carry its own
                ' offset, AppleNSDate is left unlabelled, and every other format is labelled
                ' Local.
                Select Case _decoder.Kind
                    Case ValueFormat.HFSPlus
                        ' This cast sits outside any Try. A codec reporting HFSPlus that is not an
                        ' OffsetTimestampSource throws InvalidCastException out of the
                        ' constructor.
                        Dim offsetSource As OffsetTimestampSource = DirectCast(_decoder, OffsetTimestampSource)

                        If offsetSource.GetHasUtcOffset() Then
                            _kind = DateTimeKind.Unspecified

                            Try
                                Dim dto As New DateTimeOffset(offsetSource.Timestamp, offsetSource.GetUtcOffset())
                                _formattedValue = dto.ToString(_format)
                                _value = dto.DateTime
                            Catch
                                _status = ConversionStatus.Unknown
                                _formattedValue = String.Empty
                                _value = Nothing
                            End Try
                        Else
                            _kind = DateTimeKind.Local
                            _formattedValue = _decoder.Timestamp.ToString(_format)
                            _value = _decoder.Timestamp
                        End If

                    Case ValueFormat.AppleNSDate
                        _kind = DateTimeKind.Unspecified
                        Dim ts As Date = _decoder.Timestamp
                        _formattedValue = ts.ToString(_format)
                        _value = ts

                    Case Else
                        _kind = DateTimeKind.Local
                        Dim ts As Date = _decoder.Timestamp
                        _formattedValue = ts.ToString(_format)
                        _value = ts
                End Select
        End Select
    End Sub

End Class
