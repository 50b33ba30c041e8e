' Checks one user entry against the EntryFormat fixed at construction, keeping a normalized copy
' of it and a Spanish message explaining a rejection. TryValidate normalizes the input, rejects an
' empty result, then hands it to one check per format, and the hex check can rewrite the
' normalized value by padding it. GetNormalizedInput and GetErrorMessage only reflect a
' TryValidate call made beforehand. The message is written only on failure, so after a success it
' still holds any earlier one.
Imports System.Text.RegularExpressions

Friend NotInheritable Class InputValidator
    Private ReadOnly dataType As EntryFormat = EntryFormat.Unknown
    Private fmtValue As String = String.Empty
    Private fmtAdvice As String = String.Empty

    Public Sub New(dataType As EntryFormat)
        Me.dataType = dataType
    End Sub

    Public Function GetErrorMessage() As String
        Return fmtAdvice
    End Function

    Public Function GetFormat() As EntryFormat
        Return dataType
    End Function

    Public Function GetNormalizedInput() As String
        Return fmtValue
    End Function

    ''' <summary>
    ''' Bad input returns False with a message, but an Unknown or unlisted format throws
    ''' ArgumentException instead.
    ''' </summary>
    Public Function TryValidate(value As String) As Boolean
        ' Leading zeros are stripped first, down to the last one, so zero stays a value. Hex keeps
        ' them, as they are bytes of the value (the low ones in little-endian).
        Me.fmtValue = If(dataType = EntryFormat.HexLittleEndian OrElse dataType = EntryFormat.HexBigEndian, value, RemoveZeros(value))

        If String.IsNullOrEmpty(fmtValue) Then
            fmtAdvice = "Campo vacío"
            Return False
        End If

        Select Case dataType
            Case EntryFormat.Unknown
                Throw New ArgumentException("DataType not defined yet.")
            Case EntryFormat.HexLittleEndian, EntryFormat.HexBigEndian
                Return IsHexValid(fmtValue)
            Case EntryFormat.Numeric
                Return IsNumericValid(fmtValue)
            Case EntryFormat.Text
                Return IsTextValid(fmtValue)
            Case Else
                Throw New ArgumentException("DataType not defined yet.")
        End Select
    End Function

    Public Overrides Function ToString() As String
        Return String.Format("FmtValue = '{0}'", GetNormalizedInput())
    End Function

    ''' <summary>
    ''' A separator is dropped only when it occurs more than once, read as digit grouping:
    ''' "1.234.567" becomes "1234567", while "1.5" and "1,234" reach the parsers unchanged. Dots are
    ''' checked first, so when both are repeated only the dots go.
    ''' </summary>
    Public Shared Function StripSeparators(input As String) As String
        Dim result As String = input
        If input.Count(Function(c As Char) c = "."c) > 1 Then
            result = input.Replace(".", String.Empty)
        ElseIf input.Count(Function(c As Char) c = ","c) > 1 Then
            result = input.Replace(",", String.Empty)
        Else
            result = input
        End If

        Return result
    End Function

    Private Function RemoveZeros(value As String) As String
        ' The lookahead needs one character after the zeros, so "007" becomes "7" and "000"
        ' becomes "0", while "0.5" becomes ".5".
        Return Regex.Replace(value, "(^0+(?=.))", String.Empty)
    End Function

    Private Function IsNumericValid(value As String) As Boolean
        value = StripSeparators(value)

        ' The parsed numbers are discarded and only success matters. Integer parsing is tried
        ' before floating point, and the invariant culture before the current one. For example,
        ' "1,5" fails both invariant parses but passes the current-culture Double parse where the
        ' comma is the decimal mark.
        Dim l As Long = 0
        If Long.TryParse(value, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, l) Then
            Return True
        End If

        If Long.TryParse(value, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.CurrentCulture, l) Then
            Return True
        End If

        Dim d As Double = 0
        If Double.TryParse(value, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, d) Then
            Return True
        End If

        If Double.TryParse(value, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.CurrentCulture, d) Then
            Return True
        End If

        fmtAdvice = "Sólo carácteres numéricos son aceptados."
        Return False
    End Function

    Private Function IsHexValid(value As String) As Boolean
        Const expectedHexLen As Integer = 16

        ' Adjust length.
        If value.Length Mod 2 > 0 Then ' Odd length.
            ' Odd lengths get a leading "0" to make whole bytes, so "ABC" becomes "0ABC". The
            ' length check below uses the padded value.
            fmtValue = String.Format("0{0}", value)
        End If

        If Not RENLAVO.Utilities.BitConverter.IsHexString(fmtValue) Then
            fmtAdvice = "Sólo carácteres hexadecimales son aceptados."
            Return False
        End If

        ' Validar longitud de codigo hexadecimal.
        If fmtValue.Length > expectedHexLen AndAlso fmtValue.Length <> 32 AndAlso fmtValue.Length <> 28 Then
            fmtAdvice = "Máxima longitud de codigo hexadecimal válido: 16 Bytes."
            Return False
        End If
        Return True
    End Function

    Private Function IsTextValid(value As String) As Boolean
        Dim id As Guid
        ' The first matching form wins, and GUIDs are accepted only in the braced or parenthesized
        ' forms, not the bare hyphenated one.
        If Guid.TryParseExact(value, "B", id) Then Return True ' {2949e476-b8df-4b68-994b-7144fc0dc1bf}
        If Guid.TryParseExact(value, "P", id) Then Return True ' (2949e476-b8df-4b68-994b-7144fc0dc1bf)
        If IsSIEMENSTimestampValid(value) Then Return True
        If IsSIEMENSDateNTimeValid(value) Then Return True
        If IsSIEMENSDateValid(value) Then Return True
        If IsSIEMENSTimeValid(value) Then Return True
        Dim stamp As WeekStamp = New WeekStamp()
        ' Only whether WeekStamp parses matters, and the parsed stamp is not kept.
        If WeekStamp.TryParse(value, stamp) Then Return True
        If IsIPValid(value) Then Return True

        fmtAdvice = "Formato de dato de Texto inválido."
        Return False
    End Function

    Private Shared Function IsSIEMENSTimestampValid(value As String) As Boolean
        ' Digits followed by a capital S, e.g. "12345S".
        Return Regex.IsMatch(value, "^\d+S$")
    End Function

    Private Shared Function IsSIEMENSTimeValid(value As String) As Boolean
        ' Matches time literals such as "T#5s" or "T#1h30m".
        Return Regex.IsMatch(value, "^T#-?\+?\d+[smh]{1,2}T?\+?#?\d*[smh]?\d*[smh]{0,2}$")
    End Function

    Private Function IsIPValid(value As String) As Boolean
        ' Accepts four dot-separated groups of 1 to 3 digits, or dotted words, then an optional
        ' colon with up to five digits and an optional "?l=" suffix.
        Return Regex.IsMatch(value, "^((?:\d{1,3}\.){3}\d{1,3}|(?:\w+\.)+\w+\??\w+?)(:\d{0,5})?(\?l=.\w{0,3})?$")
    End Function

    Private Function IsSIEMENSDateValid(value As String) As Boolean
        ' Only the shape is checked: "D#" and four, two and two digits joined by hyphens, with no
        ' check on month or day ranges.
        Return Regex.IsMatch(value, "^D#\d{4}-\d{2}-\d{2}$")
    End Function

    Private Function IsSIEMENSDateNTimeValid(value As String) As Boolean
        ' Matches "DT#", the date digits, a hyphen, hh:mm:ss, then up to three more digits after
        ' an optional dot.
        Return Regex.IsMatch(value, "^DT#\d{4}-\d{2}-\d{2}-\d{2}:\d{2}:\d{2}\.?\d{0,3}$")
    End Function
End Class
