''' <summary>
''' The timestamp kinds, in the order of TypeDescriptions. The files name the same slots in several
''' schemes; the other names are aliases of the declared ones.
''' </summary>
Friend Enum ValueKind
    NotAvailable
    microseconds
    microseconds_05
    microseconds_055
    microseconds_15
    minutes
    minutes_dot10
    Hours
    microseconds_25
    microseconds_26
    microseconds_27
    microseconds_272
    seconds
    year
    milliseconds_01
    microseconds_29
    microseconds_49
    milliseconds_4
    milliseconds_40
    milliseconds_57
    milliseconds_68
    milliseconds
    milliseconds_50
    days
    days_31
    seconds_a_day
    milliseconds_1
    milliseconds_52
    nanoseconds
    milliseconds_625
    milliseconds_50000
    milliseconds_133
    milliseconds_10
    milliseconds_2
    milliseconds_30589
    milliseconds_3906
    milliseconds_2267854
    EPOCH

    ' TimestampDecoder's names.
    DateTimeDoubleLocalDateTime = microseconds
    DateTimeInt32LEUtcUnsureKind = microseconds_05
    DateTimeInt32BeMillisecU = microseconds_055
    DateTimeInt32HeMillisecond1904MSDuration = microseconds_15
    DateTimeUIntLEJYear45219Sec = minutes
    DateTimeUInt40BEJulianDate = minutes_dot10
    DateTimeUInt48LEutcRaw700 = Hours
    DateTimeXmpLong = microseconds_25
    DateTimeInt64LEUtcRaw = microseconds_26
    DateTimeInt32BEHighMajorLowMinor = microseconds_27
    DateTimeInt32BEDeltaKaitaiToTi4Utc1970_010_104 = microseconds_272
    DateTimeUInt16BEYmd = seconds
    DateTimeUtxtZuluNoZone = year
    DateTimeUtxttimeZoneAware = milliseconds_01
    DateTimeInt32LETS7UTCM500 = microseconds_29
    DateTimeInt32LETS7UTCM100L31 = microseconds_49
    DateTimeScHmr_enhanced = milliseconds_4
    DateTimeSystemtimeM17ccLeYmdhmSMs = milliseconds_40
    GuidYourPcEpochInMsOrTimeSpan = milliseconds_57
    DateTimeInt32BE = milliseconds_68
    DateTimeUInt32TlvGarmin = milliseconds
    DateTimeJulianDayHIJ = milliseconds_50
    DateTimeInt32LEHJ = days
    DateTimeInt24LEHJ = days_31
    DateTimeInt32HLowMajorHighMinor = seconds_a_day
    DateTimeInt32BEMacos17HourQuarters = milliseconds_1
    DateTimeInt64S = milliseconds_52
    DateTimeDoubleBELocalYearPart = nanoseconds
    DateTimeUtxtWithAllSignZone = milliseconds_625
    DateTimeUInt32LEutcLn = milliseconds_50000
    DateTimeFileTimeBigEndian = milliseconds_133
    DateTimeInt64MSSincePositiveEpoch = milliseconds_10
    DateTimeInt64LEOLE = milliseconds_2
    DateTimeInt32BeHourZoneInfo = milliseconds_30589
    DateTimeDouble75Local = milliseconds_3906
    DateTimeUInt32ZigbeeUTCs = milliseconds_2267854
    DateTimeInt64BeDotNetMinorTicks = EPOCH

    ' The value classes' and ItemRegistry's names.
    Timestamp = microseconds
    NanosecondsSince2001 = microseconds_05
    NILong = microseconds_055
    DateTime = microseconds_15
    BcdFormat1 = minutes
    Date_Diskbased = minutes
    BcdFormat2 = minutes_dot10
    Date_Flash = minutes_dot10
    BcdFormat3 = Hours
    Date_EEPROM = Hours
    UnixEpoch = microseconds_25
    MillisecondsSince1601 = microseconds_26
    SecondsSince1601 = microseconds_27
    EpochSeconds = microseconds_272
    UnixTime = seconds
    SecondsTimestamp = year
    TimestampString = milliseconds_01
    GPSTime = microseconds_29
    DalPackDateTime = milliseconds_4
    BcdDateTime = milliseconds_4
    UuidFormat1 = milliseconds_40
    GuidBytes = milliseconds_40
    UuidFormat2 = milliseconds_57
    Guid = milliseconds_57
    DosDate = milliseconds_68
    NetTicks = milliseconds
    DosFormat3 = days
    DosDateTime = days
    DosFormat1 = days_31
    DosCentiTimeDate = days_31
    DosFormat2 = seconds_a_day
    DosTimeDate = seconds_a_day
    SecondsSince2050 = milliseconds_1
    BinaryDateUtc = milliseconds_52
    OADate = nanoseconds
    Snowflake = milliseconds_50000
    SystemTime = milliseconds_133
    MicrosecondsTimestamp = milliseconds_10
    UnixMilliseconds = milliseconds_2
    UnixSeconds = milliseconds_30589
    UnixSecondsDecimal = milliseconds_3906
    PackedDate = milliseconds_2267854
    FileTimeTicks = EPOCH

    ' GPS time has no zone; its rows get no "Local" qualifier.
    DateTimeBits = microseconds_29
End Enum
