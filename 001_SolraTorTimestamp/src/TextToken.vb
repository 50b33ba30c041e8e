' Holds time-source settings: nullable seconds, offset, length and padding values, a
' TimeDescriptor, a title and an owner. TryParseSettings splits a comma-separated list of
' key:value pairs into a dictionary and passes it to ApplySettings, which routes each key to one
' setter. A malformed pair, a duplicate key, a bad number or an unknown key makes TryParseSettings
' return False rather than throw. The offset has no settings key and is set only through
' SetOffset.
Imports System.IO

Friend NotInheritable Class TextToken
    Implements ITimeSource

    Private _Seconds As Long?
    Private _Descriptor As TimeDescriptor
    Private _Offset As Long?
    Private _Length As Long?
    Private _Padding As Long?
    Private _Title As String
    Private _Owner As String

#Region " Public Accessors "
    Public Function GetSeconds() As Long? Implements ITimeSource.GetSeconds
        Return Me._Seconds
    End Function

    Public Sub SetSeconds(ByVal value As Long?) Implements ITimeSource.SetSeconds
        Me._Seconds = value
    End Sub

    Public Function GetDescriptor() As TimeDescriptor Implements ITimeSource.GetDescriptor
        Return Me._Descriptor
    End Function

    Public Sub SetDescriptor(ByVal value As TimeDescriptor) Implements ITimeSource.SetDescriptor
        Me._Descriptor = value
    End Sub

    Public Function GetOffset() As Long? Implements ITimeSource.GetOffset
        Return Me._Offset
    End Function

    Public Sub SetOffset(ByVal value As Long?) Implements ITimeSource.SetOffset
        Me._Offset = value
    End Sub

    Public Function GetLength() As Long? Implements ITimeSource.GetLength
        Return Me._Length
    End Function

    Public Sub SetLength(ByVal value As Long?) Implements ITimeSource.SetLength
        Me._Length = value
    End Sub

    Public Function GetPadding() As Long? Implements ITimeSource.GetPadding
        Return Me._Padding
    End Function

    Public Sub SetPadding(ByVal value As Long?) Implements ITimeSource.SetPadding
        Me._Padding = value
    End Sub

    Public Function GetTitle() As String
        Return Me._Title
    End Function

    Public Sub SetTitle(ByVal value As String)
        Me._Title = value
    End Sub

    Public Function GetOwner() As String
        Return Me._Owner
    End Function

    Public Sub SetOwner(ByVal value As String)
        Me._Owner = value
    End Sub
#End Region

#Region " Parse Methods "
    Public Function TryParseSettings(ByVal text As String) As Boolean
        Try
            ' Nothing, empty or whitespace-only text returns False without touching any field.
            If String.IsNullOrWhiteSpace(text) Then
                Return False
            End If

            Dim pairSeparator As Char() = New Char() {","c}
            Dim valueSeparator As Char() = New Char() {":"c}
            Dim values As New Dictionary(Of String, String)
            ' Empty segments are dropped, so "x:1,,y:2" yields two parts and a trailing comma is
            ' harmless.
            Dim parts As String() = text.Split(pairSeparator, StringSplitOptions.RemoveEmptyEntries)

            For i As Integer = 0 To parts.Length - 1
                ' The limit of 2 keeps later colons in the value, so "x:a:b" gives key "x" and
                ' value "a:b"; a part with no colon yields one element, pair(1) throws, and the
                ' method returns False.
                Dim pair As String() = parts(i).Split(valueSeparator, 2)
                ' Keys are not trimmed and are compared case-sensitively here, so an exact
                ' duplicate throws before any setting is applied.
                values.Add(pair(0), pair(1))
            Next

            Me.ApplySettings(values)
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Sub ApplySettings(ByVal values As Dictionary(Of String, String))
        For Each pair As KeyValuePair(Of String, String) In values
            ' Invariant lowercasing keeps key matching independent of the thread culture that
            ' CultureSwitcher can change.
            Select Case pair.Key.ToLowerInvariant()
                Case StringTable.GetCachedString(1150578965)
                    Me.SetSeconds(Long.Parse(pair.Value))
                Case StringTable.GetCachedString(1150578957)
                    ' Any integer is cast to TimeDescriptor without a range check.
                    Me.SetDescriptor(CType(Integer.Parse(pair.Value), TimeDescriptor))
                Case StringTable.GetCachedString(1150578949)
                    Me.SetLength(Long.Parse(pair.Value))
                Case StringTable.GetCachedString(1150579197)
                    Me.SetPadding(Long.Parse(pair.Value))
                Case StringTable.GetCachedString(1150579189)
                    Me.SetTitle(pair.Value)
                Case StringTable.GetCachedString(1150579181)
                    Me.SetOwner(pair.Value)
                Case Else
                    ' An unknown key throws into TryParseSettings, which returns False; settings
                    ' applied from pairs enumerated earlier stay set.
                    Throw New InvalidDataException(StringTable.GetCachedString(1150579173))
            End Select
        Next
    End Sub
#End Region

End Class
