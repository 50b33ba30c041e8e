' Builds the bindable list of encoded forms of one date across the codecs returned by
' ComponentRegistry.GetComponents. The constructor fixes the output format once from the
' EncodingInfo's GetByteOrder. Encode walks the registry and assigns the date to each codec
' through the shared TimeConverter. A codec is kept only if CompatibleFormat accepts the format
' for its kind and the conversion reports Success; under Text, the Encoded kind instead runs four
' writers over the same codec. Each accepted codec becomes an EncodedEntry that formats its value
' at construction, and entries go into the BindingList that GetEntries hands out.
Imports System.ComponentModel

Friend NotInheritable Class EntryBuilder

    ''' <summary>
    ''' One list for the builder's lifetime. GetEntries returns this instance, so callers holding it
    ''' see every Add through BindingList change notifications.
    ''' </summary>
    Private ReadOnly encoderEntries As BindingList(Of IEncoderEntry)
    ''' <summary>
    ''' Set once from the EncodingInfo; every codec is checked and formatted against this single
    ''' format.
    ''' </summary>
    Private ReadOnly defaultFormat As TimestampFormat
    Private ReadOnly _converter As TimeConverter

    Public Sub New(converter As TimeConverter, outputFormat As EncodingInfo)

        Me._converter = converter
        Me.defaultFormat = outputFormat.GetByteOrder()

        Me.encoderEntries = New BindingList(Of IEncoderEntry)

    End Sub

    Public Function GetEntries() As BindingList(Of IEncoderEntry)

        Return Me.encoderEntries

    End Function

    ''' <summary>
    ''' Appends entries for the date. Nothing here removes earlier entries, so a second call adds a
    ''' second set to the same list.
    ''' </summary>
    Friend Sub Encode(dateValue As Date)

        Me.RefreshEncoderEntries(dateValue)

    End Sub

    ''' <summary>
    ''' Decides from the codec's kind which formats it can be shown in. For example, a GpsTime codec
    ''' passes only with HexBigEndian, so under HexLittleEndian it gets no entry.
    ''' </summary>
    Private Function CompatibleFormat(codec As ITimestampCodec, preference As TimestampFormat) As Boolean

        ' None on either side is never compatible, so such codecs are dropped before the kind
        ' table is consulted.
        If codec.Kind = ValueFormat.None OrElse preference = TimestampFormat.None Then Return False

        Select Case codec.Kind

            Case ValueFormat.UnixSeconds,
                 ValueFormat.MacAbsoluteTime,
                 ValueFormat.HfsPlusTime,
                 ValueFormat.JavaTime,
                 ValueFormat.OleAutomationDate,
                 ValueFormat.WebKitTime,
                 ValueFormat.PrTime,
                 ValueFormat.NtpTime,
                 ValueFormat.DotNetTicks,
                 ValueFormat.SymbianTime,
                 ValueFormat.BlackBerryTime,
                 ValueFormat.UnixDecimalTime,
                 ValueFormat.UnixNanoseconds,
                 ValueFormat.UnixMilliseconds,
                 ValueFormat.UnixMicroseconds,
                 ValueFormat.SnowflakeId

                Return preference = TimestampFormat.HexBigEndian OrElse
                       preference = TimestampFormat.HexLittleEndian OrElse
                       preference = TimestampFormat.Numeric

            ' File-time, DOS and FAT kinds are hex-only; Numeric and Text give False for them.
            Case ValueFormat.WindowsFileTime,
                 ValueFormat.WindowsSystemTime,
                 ValueFormat.DosDateTime,
                 ValueFormat.FatDateTime,
                 ValueFormat.FatDate,
                 ValueFormat.FatTime

                Return preference = TimestampFormat.HexBigEndian OrElse
                       preference = TimestampFormat.HexLittleEndian

            Case ValueFormat.GpsTime,
                 ValueFormat.HfsTime

                Return preference = TimestampFormat.HexBigEndian

            Case ValueFormat.UuidTime,
                 ValueFormat.BiosTime,
                 ValueFormat.CocoaTime,
                 ValueFormat.BinaryPlistTime,
                 ValueFormat.ChromeCookieTime,
                 ValueFormat.UefiTime

                Return preference = TimestampFormat.HexLittleEndian

            Case ValueFormat.Iso8601Text,
                 ValueFormat.Rfc1123Text,
                 ValueFormat.HttpDateText

                Return preference = TimestampFormat.Text

            Case ValueFormat.ExcelSerialDate

                Return preference = TimestampFormat.Numeric

            ' Encoded accepts all four formats. Under Text it goes through the writer overload of
            ' AddEntry, which does not call this check at all.
            Case ValueFormat.Encoded

                Return preference = TimestampFormat.HexBigEndian OrElse
                       preference = TimestampFormat.HexLittleEndian OrElse
                       preference = TimestampFormat.Numeric OrElse
                       preference = TimestampFormat.Text

            ' Unsupported has no body and, like any kind not listed, falls through to False.
            Case ValueFormat.Unsupported

        End Select

        Return False

    End Function

    Private Sub RefreshEncoderEntries(dateValue As Date)

        ' Each codec instance from the registry is reused as it stands. AssignDate overwrites its
        ' raw value and state, and the entry built from it reads Kind again later, while its Value
        ' is already fixed.
        For Each codec As ITimestampCodec In ComponentRegistry.GetComponents()
            Select Case codec.Kind
                Case ValueFormat.None
                    ' A codec registered with kind None ends the whole pass with
                    ' NotImplementedException, so codecs after it get no entries.
                    Throw New NotImplementedException()

                Case ValueFormat.UnixSeconds
                    ' Every concrete kind is passed the builder's single format; whether it
                    ' produces an entry is decided by CompatibleFormat inside AddEntry.
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.MacAbsoluteTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.HfsPlusTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.JavaTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.WindowsFileTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.WindowsSystemTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.DosDateTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.OleAutomationDate
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.WebKitTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.PrTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.GpsTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.Iso8601Text
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.NtpTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.DotNetTicks
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.FatDateTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.UuidTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.SymbianTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.FatTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.BiosTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.CocoaTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.BinaryPlistTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.BlackBerryTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.HfsTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.UnixDecimalTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.HttpDateText
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.ExcelSerialDate
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.ChromeCookieTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.UnixNanoseconds
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.UnixMilliseconds
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.UnixMicroseconds
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.FatDate
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.Rfc1123Text
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.SnowflakeId
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.UefiTime
                    Me.AddEntry(codec, dateValue, Me.defaultFormat)

                Case ValueFormat.Encoded
                    ' Under Text, the Encoded codec is rendered by four writer objects, each
                    ' producing its own entry named by that writer. The same codec has its date
                    ' assigned again before each one.
                    If Me.defaultFormat = TimestampFormat.Text Then
                        Me.AddEntry(codec, dateValue, New Encoder1())
                        Me.AddEntry(codec, dateValue, New Encoder2())
                        Me.AddEntry(codec, dateValue, New DecoderEntry())
                        Me.AddEntry(codec, dateValue, New Encoder4())
                    Else
                        Me.AddEntry(codec, dateValue, Me.defaultFormat)
                    End If

                ' Unsupported codecs and kinds not listed are skipped without error.
                Case ValueFormat.Unsupported

                Case Else
                    ' Do nothing
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Writer path with no compatibility check. The date is assigned first, and only on Success
    ''' does the writer consume the codec through WriteTo. The entry is built after that, because it
    ''' takes its name from writer.DisplayName.
    ''' </summary>
    Private Sub AddEntry(codec As ITimestampCodec, dt As Date, writer As ITimestampWriter)

        codec.AssignDate(dt, Me._converter)

        If codec.State = ConversionStatus.Success Then
            writer.WriteTo(codec)
            Me.encoderEntries.Add(New EncodedEntry(codec, writer, Me.defaultFormat))
        End If

    End Sub

    Private Sub AddEntry(token As ITimestampCodec, encodeDate As Date, preference As TimestampFormat)

        If Me.CompatibleFormat(token, preference) Then

            ' The long name is looked up before conversion; a codec whose AssignDate leaves a
            ' state other than Success is dropped without any error.
            Dim name As String = FormatNames.GetLongFormatName(token.Kind)
            token.AssignDate(encodeDate, Me._converter)
            If token.State = ConversionStatus.Success Then
                ' The entry receives the builder's format. Every caller here passes that same
                ' value as preference, so the checked format and the displayed format match.
                Me.encoderEntries.Add(New EncodedEntry(name, token, Me.defaultFormat))
            End If
        End If

    End Sub

End Class
