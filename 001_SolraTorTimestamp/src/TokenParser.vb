' Parses a token string whose first character is a digit that selects the token kind, with the
' rest of the string as its body. Kinds 0 and 2 are Base64Url-decoded and merged into a
' TimestampRecord, and kind 1 is handed to TextToken. After a True result, GetKind and GetToken
' expose what was parsed.
Imports RENLAVO.Utilities.Encoders

Public NotInheritable Class TokenParser

    Private _kind As Integer
    Private _token As ITimeSource

    Public Function GetKind() As Integer
        Return _kind
    End Function

    Public Function GetToken() As ITimeSource
        Return _token
    End Function

    Public Function TryParse(value As String) As Boolean
        Try
            ' Any input shorter than 9 characters is rejected before decoding.
            If String.IsNullOrEmpty(value) OrElse value.Length < 9 Then
                Return False
            End If

            ' _kind is assigned before the body is checked, so it changes even when TryParse later
            ' returns False. A non-digit first character throws here and ends in False.
            _kind = Integer.Parse(CStr(value.Chars(0)))

            Select Case _kind
                Case 0, 2
                    Dim urlDecoder As Decoder = New Base64UrlDecoder()
                    Dim d = urlDecoder.Decode(value.Substring(1))
                    Dim timestampRecord = New TimestampRecord()

                    If timestampRecord.TryMerge(d) Then
                        _token = timestampRecord
                    Else
                        Return False
                    End If

                Case 1

                    Dim textToken = New TextToken()

                    If textToken.TryParseSettings(value.Substring(1)) Then
                        _token = textToken
                    Else
                        Return False
                    End If
                Case Else
                    Return False
            End Select

            Return True
        Catch

            ' Any exception during decoding or merging yields False, and _token keeps its previous
            ' value.
            Return False
        End Try
    End Function
End Class
