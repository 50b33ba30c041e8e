Imports System.Globalization

''' <summary>
''' Reads the validated input as the value TimestampDecoder.AddValue dispatches on: Byte() for hex
''' (in typed order, the decoder applies the byte order), Long or Double for numbers, and Guid,
''' NamedNumber (a Siemens date as .NET ticks since 1601) or String for text.
''' </summary>
Friend NotInheritable Class RawValueSource
    Private ReadOnly _input As InputValidator
    Private _value As Object

    Public Sub New(input As InputValidator)
        _input = input
    End Sub

    Public Function GetFormat() As EntryFormat
        Return _input.GetFormat()
    End Function

    Public Function GetValue() As Object
        Return _value
    End Function

    ''' <summary>
    ''' Numbers are read as InputValidator.IsNumericValid reads them. Returns Nothing when the text
    ''' can't be read in the chosen format.
    ''' </summary>
    Public Function ParseEntryValue() As Object
        Dim text As String = _input.GetNormalizedInput()
        Dim l As Long
        Dim d As Double
        Dim id As Guid
        Dim moment As DateTime
        _value = Nothing

        Select Case GetFormat()
            Case EntryFormat.HexLittleEndian, EntryFormat.HexBigEndian
                _value = RENLAVO.Utilities.BitConverter.ToByteArray(text)
            Case EntryFormat.Numeric
                text = InputValidator.StripSeparators(text)
                If Long.TryParse(text, NumberStyles.Integer, CultureInfo.InvariantCulture, l) OrElse Long.TryParse(text, NumberStyles.Integer, CultureInfo.CurrentCulture, l) Then
                    _value = l
                ElseIf Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, d) OrElse Double.TryParse(text, NumberStyles.Float, CultureInfo.CurrentCulture, d) Then
                    _value = d
                End If
            Case EntryFormat.Text
                If Guid.TryParseExact(text, "B", id) OrElse Guid.TryParseExact(text, "P", id) Then
                    _value = id
                ElseIf DateTime.TryParseExact(text, {"'DT#'yyyy-MM-dd-HH:mm:ss.FFF", "'D#'yyyy-MM-dd"}, CultureInfo.InvariantCulture, DateTimeStyles.None, moment) Then
                    _value = New NamedNumber(text, (moment - New DateTime(1601, 1, 1)).Ticks)
                Else
                    _value = text
                End If
        End Select

        Return _value
    End Function
End Class
