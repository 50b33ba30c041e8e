Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' Parser to convert and validate values.
''' </summary>
Friend NotInheritable Class ValueParser
    Private ReadOnly expectedFormat As TimestampFormat = TimestampFormat.Unknown
    Private errorMessage As String = String.Empty   ' Error message set on failure.
    Private parsedValue As String = String.Empty   ' Parsed, validated, normalized value.

    ''' <summary>
    ''' Constructor that sets the expected type.
    ''' </summary>
    ''' <param name="expected">The datatype to parse the value as.</param>
    Public Sub New(ByVal expected As TimestampFormat)
        Me.expectedFormat = expected
    End Sub

    ''' <summary>
    ''' The error message if the state is not valid.
    ''' </summary>
    ''' <returns>Error message if state invalid, otherwise an empty string.</returns>
    Public Function GetErrorMessage() As String
        Return Me.errorMessage
    End Function

    ''' <summary>
    ''' Gets the expected format of the value.
    ''' </summary>
    Public Function GetKind() As TimestampFormat
        Return Me.expectedFormat
    End Function

    ''' <summary>
    ''' Gets the parsed and normalized value.
    ''' </summary>
    Public Function GetValue() As String
        Return Me.parsedValue
    End Function

    ''' <summary>
    ''' Parses the value as a string, and stores the result.
    ''' </summary>
    ''' <param name="value">String value to parse.</param>
    ''' <returns>True if parsed, normalized, and validated value, otherwise false.</returns>
    Public Function Validate(ByVal value As String) As Boolean
        ' Hyphens, spaces and underscores are stripped before any format check, so every parser
        ' below sees the value without them. parsedValue holds this form even when validation
        ' fails. A null value throws from Regex.Replace before the empty check.
        Me.parsedValue = Me.Normalize(value)
        ' A value made only of separators, such as " -_ ", becomes empty here and is reported as
        ' empty rather than as a format error.
        If String.IsNullOrEmpty(Me.parsedValue) Then
            Me.errorMessage = "Value is empty."
            Return False
        End If
        Select Case Me.expectedFormat
            Case TimestampFormat.HexLittleEndian, TimestampFormat.HexBigEndian
                ' ParseHex may store a zero-padded form in parsedValue, so GetValue returns the
                ' padded value.
                Return ParseHex(Me.parsedValue)
            Case TimestampFormat.Numeric
                Return ParseNumeric(Me.parsedValue)
            Case TimestampFormat.Text
                Return ParseText(Me.parsedValue)
            ' Unknown and any unlisted format value throw, so callers must construct the parser
            ' with a concrete format.
            Case TimestampFormat.Unknown
                Throw New ArgumentException("Bad parser.")
        End Select

        Throw New ArgumentException("Bad parser.")
    End Function

    ''' <summary>
    ''' Name value pair formatted string.
    ''' </summary>
    ''' <returns>String value. For example, a=1.</returns>
    Public Overrides Function ToString() As String
        Return String.Format("Value={0}.", Me.GetValue())
    End Function

    ''' <summary>
    ''' Removes separators to normalize values.
    ''' </summary>
    ''' <param name="text">Text value to normalize.</param>
    ''' <returns>Text without dots when it held more than one dot, otherwise without commas when it held more than one comma.</returns>
    Public Shared Function StripSeparators(ByVal text As String) As String
        ' Remove additional dots.
        If text.Count(Function(c As Char) c = "."c) > 1 Then
            ' More than one dot means they are group separators, so "1.234.567" becomes "1234567".
            ' A single dot is kept as the decimal point.
            Return text.Replace(".", String.Empty)
        End If
        ' Remove additional commas.
        If text.Count(Function(c As Char) c = ","c) > 1 Then
            ' Dots are checked first, so "1.234,567,8" keeps its one dot and loses both commas,
            ' giving "1.2345678".
            Return text.Replace(",", String.Empty)
        End If

        ' No change.
        Return text
    End Function

    ''' <summary>
    ''' Removes all spaces and underscores and hyphens.
    ''' </summary>
    ''' <param name="value">The value to normalize.</param>
    ''' <returns>Normalized value.</returns>
    Private Function Normalize(ByVal value As String) As String
        ' For example, "12 34-56_78" becomes "12345678".
        Return Regex.Replace(value, "[ _\-]", String.Empty)
    End Function

    ''' <summary>
    ''' Tries to parse a decimal number from the value.
    ''' </summary>
    ''' <param name="text"></param>
    ''' <returns>False on failure, otherwise true.</returns>
    Private Function ParseNumeric(ByVal text As String) As Boolean
        '
        ' Normalize dots and commas.
        '
        text = ValueParser.StripSeparators(text)

        ' Test for integer type.
        Dim i64 As Long
        ' The stripped text is local, so parsedValue keeps its separators. Integer already
        ' includes a leading sign and surrounding white space. A value beyond the Long range, such
        ' as "99999999999999999999", fails both Long checks and falls through to Double.
        If Long.TryParse(text, NumberStyles.AllowLeadingSign Or NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, i64) Then Return True
        If Long.TryParse(text, NumberStyles.AllowLeadingSign Or NumberStyles.Integer, System.Globalization.CultureInfo.CurrentCulture, i64) Then Return True

        Dim dbl As Double
        ' Float accepts a decimal point and an exponent, so "1e5" and "1.5" pass with the
        ' invariant culture.
        If Double.TryParse(text, NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, dbl) Then Return True
        ' This catches the current culture's own decimal separator, for example "1,5" where the
        ' comma is the decimal mark.
        If Double.TryParse(text, NumberStyles.Float, System.Globalization.CultureInfo.CurrentCulture, dbl) Then Return True

        '
        ' Done failed to parse decimal value.
        '
        Me.errorMessage = "Not a valid numeric value."
        Return False
    End Function

    ''' <summary>
    ''' Tries to parse a numeric value from the value assuming the value given uses
    ''' hexadecimal encoding.
    ''' </summary>
    ''' <param name="text">Value.</param>
    ''' <returns>False on failure, otherwise true.</returns>
    Private Function ParseHex(ByVal text As String) As Boolean
        '
        ' If the value has an odd length, a leading zero is added
        ' so the value splits into whole bytes.
        '
        If text.Length Mod 2 > 0 Then
            ' Only parsedValue receives the pad, so "ABC" is stored as "0ABC". The checks below
            ' read the padded text.
            Me.parsedValue = String.Format("0{0}", text)
        End If

        If Not Coding.Utilities.BitConverter.IsHexString(Me.parsedValue) Then
            Me.errorMessage = "Not a hexidecimal string."
            Return False
        End If

        ' Values longer than 8 bytes are only accepted with a length of 14 or 16 bytes.
        If Me.parsedValue.Length > (8 * 2) AndAlso Me.parsedValue.Length <> (16 * 2) AndAlso Me.parsedValue.Length <> (14 * 2) Then
            ' Lengths up to 16 hex digits (8 bytes) pass, as do exactly 28 or 32 digits (14 or 16
            ' bytes). For example, 20 digits (10 bytes) end here.
            Me.errorMessage = "Cast error: only supports first 1,2,4,8,16 and 28 bytes."
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Tries to parse a text value from the value.
    ''' </summary>
    ''' <param name="value">Value.</param>
    ''' <returns>False on failure, otherwise true.</returns>
    Private Function ParseText(ByVal value As String) As Boolean
        '
        ' Are you a valid uuid, without braces?
        '
        Dim uuid As Guid
        ' Normalize has already removed hyphens, so a GUID typed in the hyphenated form arrives
        ' here as 32 plain hex digits.
        If Guid.TryParseExact(value, "n", uuid) Then Return True        ' 12345678123412341234567812345678

        '
        ' Are you a valid uuid, with braces?
        '
        If Guid.TryParseExact(value, "b", uuid) Then Return True        ' {12345678-1234-1234-1234-567812345678}

        '
        ' Are you a URL / web address?
        '
        If IsUrl(value) Then Return True

        '
        ' Are you an IP4 address, with the port?
        '
        If IsIPv4AddressWithPort(value) Then Return True

        '
        ' Are you an IP6 address?
        '
        If IsIPv6Address(value) Then Return True

        '
        ' Are you an Email address?
        '
        If IsEmailAddress(value) Then Return True

        '
        ' Are you an filename / file path?
        '
        Dim result As ParseResult2 = New ParseResult2()
        If ParseResult2.TryParse(value, result) Then Return True

        '
        ' Do you contain an Email address?
        '
        If ContainsEmailAddress(value) Then Return True

        '
        ' Done.
        '
        Me.errorMessage = "Unknown text string value."
        Return False
    End Function

    ''' <summary>
    ''' Checks if the value is an IP4 address and port number.
    ''' </summary>
    ''' <param name="value">Value to check.</param>
    ''' <returns>True if is IP4 address with port, otherwise false.</returns>
    Private Function IsIPv4AddressWithPort(ByVal value As String) As Boolean
        ' With port.
        Return System.Text.RegularExpressions.Regex.IsMatch(value, "^(?:(?:25[0-5]|2[0-4]\d|[01]?\d?\d)\.){3}(?:25[0-5]|2[0-4]\d|[01]?\d?\d)\:\d{1,5}$")
    End Function

    ''' <summary>
    ''' Checks if the value contains an e-amil address.
    ''' </summary>
    ''' <param name="value">Value to check.</param>
    ''' <returns>True if the value contains an e-amil address, otherwise false.</returns>
    Private Function ContainsEmailAddress(ByVal value As String) As Boolean
        ' REGEX - Accepts both traditional and internationalized email addresses.
        ' Specifications:
        '   RFC 822 (Section 6.1);
        '   RFC 2822 (Section 3.4.1);
        '   RFC 5335 (Section 4);
        '   RFC 5336 (Section 4);
        '   RFC 5322 (Section 3.4.1).
        ' Emails much match the antetype:  local-part@domain where:
        ' local-part  local-part can be Alphanumeric, Dots (.), Dashes (-), Underscores (_), Plus (+) symbols;
        '             local-part cannot have Symbols ($|&|?|%|!|:", etc.), a Dot as first or last character,
        '             two consecutive Dots
        ' domain      domain  can be Alphanumeric, Dots (.), Dashes (-);
        '             domain cannot have Symbols ($|&|?|%|!|:", etc.), Underscores, a Dash or Dot as first or last
        '             character, two consecutive Dashes, a Dash followed or preceded by a Dot,
        '             a Dot followed by a Dash
        Return System.Text.RegularExpressions.Regex.IsMatch(value, "(?im)[A-Z0-9](?:[A-Z0-9._%+-]{0,63}[A-Z0-9])?@(?:[A-Z0-9](?:[A-Z0-9%-]{0,61}[A-Z0-9])?(?:\.[A-Z0-9](?:[A-Z0-9%-]{0,61}[A-Z0-9])?)+|(?:[A-Z]{2,24}|XN--[A-Z0-9-]{2,59})")
    End Function

    ''' <summary>
    ''' Check if the value is an IPv6 address.
    ''' </summary>
    ''' <param name="value">Value to check.</param>
    ''' <returns>True if the value is an IPv6 address, otherwise false.</returns>
    Private Function IsIPv6Address(ByVal value As String) As Boolean
        ' REGEX - Accepts all forms of IPv6 support: the whole value, with at most one "::".
        Return System.Text.RegularExpressions.Regex.IsMatch(value, "^(?!(.*::){2})([A-F0-9]{0,4}(::?|$)){1,8}$", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Check if the value is an e-mail address.
    ''' </summary>
    ''' <param name="value">Value to check.</param>
    ''' <returns>True if the value is an e-mail address, otherwise false.</returns>
    Private Shared Function IsEmailAddress(ByVal value As String) As Boolean
        ' This is the same pattern as ContainsEmailAddress, with ^ and $ anchors added.
        Return System.Text.RegularExpressions.Regex.IsMatch(value, "(?im)^[A-Z0-9](?:[A-Z0-9._%+-]{0,63}[A-Z0-9])?@(?:[A-Z0-9](?:[A-Z0-9%-]{0,61}[A-Z0-9])?(?:\.[A-Z0-9](?:[A-Z0-9%-]{0,61}[A-Z0-9])?)+|(?:[A-Z]{2,24}|XN--[A-Z0-9-]{2,59})$")
    End Function

    ''' <summary>
    ''' Check if the value is an URL string.
    ''' </summary>
    ''' <param name="value">Value to check.</param>
    ''' <returns>True if the value is an URL, otherwise false.</returns>
    Private Shared Function IsUrl(ByVal value As String) As Boolean
        ' REGEX - All URL with a valid scheme, host (or subdomain) (TLD have to be from 2 to 6 chars),
        ' port (optional), resource (optional - used only to support all resources unallowed chars).
        Return System.Text.RegularExpressions.Regex.IsMatch(value, "^(https?|ftp):\/\/\/?([0-9a-zA-Z\-_~%=\.]+)(\.([a-zA-Z]{2,6}))?(\:[0-9]+)?(\/([0-9a-zA-Z\-_~%=\.]*))*(\?([0-9a-zA-Z\-_~%=\.]*))?(#([0-9a-zA-Z\-_~%=\.]*))?$")
    End Function

End Class
