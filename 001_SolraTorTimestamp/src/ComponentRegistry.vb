''' <summary>
''' Builds and hands out one shared list of ITimestampCodec objects, one per supported value format.
''' GetComponents calls EnsureInitialized, which fills the list through RegisterComponents on the
''' first call and then sets the flag, so later calls return the same list with no further work. The
''' list and the flag are Shared, so every caller in the process gets the same codec instances. Any
''' RawValue, State or Timestamp a caller leaves on one of them is seen by the next caller.
''' </summary>
Friend NotInheritable Class ComponentRegistry
    Private Shared isInitialized As Boolean
    ''' <summary>
    ''' ReadOnly fixes only the reference; the contents are filled once by RegisterComponents and
    ''' keep registration order.
    ''' </summary>
    Private Shared ReadOnly registeredComponents As New List(Of ITimestampCodec)

    Public Shared Function GetComponents() As List(Of ITimestampCodec)

        EnsureInitialized()

        ' Returns the shared list itself rather than a copy, so adding to or removing from it
        ' changes what every later caller receives.
        Return registeredComponents

    End Function

    Private Shared Sub EnsureInitialized()

        If isInitialized = False Then
            If isInitialized = False Then
                RegisterComponents()

                ' The flag is set only after every Add has run, so if a constructor throws during
                ' registration the flag stays False and the next call runs RegisterComponents
                ' again.
                isInitialized = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds 36 instances, and the list index follows this order. Types built with a ValueFormat
    ''' argument appear once per format, so each format gets its own instance.
    ''' </summary>
    Private Shared Sub RegisterComponents()
        registeredComponents.Add(New EpochSecondsRecord())
        registeredComponents.Add(New Epoch2001TicksValue())
        registeredComponents.Add(New RegisteredComponentThree())
        registeredComponents.Add(New Epoch1904Value())
        registeredComponents.Add(New RegisteredComponentFour(ValueFormat.RegisteredFourA))
        registeredComponents.Add(New RegisteredComponentFour(ValueFormat.RegisteredFourB))
        registeredComponents.Add(New RegisteredComponentFour(ValueFormat.RegisteredFourC))
        registeredComponents.Add(New RegisteredComponentFive())
        registeredComponents.Add(New Win1601MillisValue())
        registeredComponents.Add(New OleDateValue())
        registeredComponents.Add(New RegisteredComponentEight())
        registeredComponents.Add(New RegisteredComponentNine())
        registeredComponents.Add(New RegisteredComponentTen())
        registeredComponents.Add(New LocalEpoch1980Value())
        registeredComponents.Add(New Epoch1980Value())
        registeredComponents.Add(New OffsetTimestampSource())
        registeredComponents.Add(New DosDateTimeValue())
        registeredComponents.Add(New RegisteredComponentThirteen())
        registeredComponents.Add(New PackedDateValue())
        registeredComponents.Add(New ZipTimestampConverter(ValueFormat.ZipTimestampC))
        registeredComponents.Add(New ZipTimestampConverter(ValueFormat.ZipTimestampA))
        registeredComponents.Add(New ZipTimestampConverter(ValueFormat.ZipTimestampB))
        registeredComponents.Add(New Epoch2050Value())
        registeredComponents.Add(New CompactTimestampRecord())
        registeredComponents.Add(New RegisteredComponentSixteen())
        registeredComponents.Add(New RegisteredComponentSeventeen())
        registeredComponents.Add(New RegisteredComponentEighteen())
        registeredComponents.Add(New RegisteredComponentNineteen())
        registeredComponents.Add(New DecodedEntry())
        registeredComponents.Add(New ValueRecord())
        registeredComponents.Add(New UnixTimestampValue(ValueFormat.UnixTimestampA))
        registeredComponents.Add(New UnixTimestampValue(ValueFormat.UnixTimestampB))
        registeredComponents.Add(New GuidRecord(ValueFormat.GuidA))
        registeredComponents.Add(New GuidRecord(ValueFormat.GuidB))
        registeredComponents.Add(New TimestampCodec())
        registeredComponents.Add(New FileTimeValue())
    End Sub

End Class
