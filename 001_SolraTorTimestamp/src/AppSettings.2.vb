Imports Coding.Utilities.Configuration
Imports Coding.Utilities.Patterns

''' <summary>
''' Single shared instance through SingletonBase. The constructor is private, so settings are built
''' and loaded once per process.
''' </summary>
Friend NotInheritable Class AppSettings
    Inherits SingletonBase(Of AppSettings)

    Private ReadOnly _config As XmlConfig


    Private _startDate As String
    Private _endDate As String
    Private _decoderFormatIndex As Integer
    Private _datePattern As String
    Private _encoderFormatIndex As Integer
    Private _dateFormat As String
    Private _storagePath As String
    Private _exportFolder As String
    Private _location As String
    Private _theme As String
    Private _timeZoneId As String


    ''' <summary>
    ''' Defaults are assigned first because LoadSettings passes each current field value as the
    ''' fallback for a missing key.
    ''' </summary>
    Private Sub New()
        ' initialize defaults
        _startDate = Date.Now.AddYears(-10).ToString(StringDecoder.GetString(705277634))
        _endDate = Date.Now.AddYears(10).ToString(StringDecoder.GetString(705277634))
        _decoderFormatIndex = 0
        _datePattern = StringDecoder.GetString(705276952)
        _encoderFormatIndex = 0
        _dateFormat = StringDecoder.GetString(705277533)
        _storagePath = String.Empty
        _exportFolder = Coding.Utilities.EnvironmentHelper.GetDesktopFolder()
        _location = StringDecoder.GetString(705270187)
        _theme = StringDecoder.GetString(705265859)
        _timeZoneId = TimeZoneInfo.Local.Id

        ' load xml config
        _config = New XmlConfig()

        ' Must run after _config is created, since it reads every value from it.
        LoadSettings()
    End Sub

    Public Function GetStartDate() As String
        Return _startDate
    End Function

    Public Sub SetStartDate(ByVal value As String)
        _startDate = value

        ' Each setter updates the field, then writes under the same key that LoadSettings reads.
        ' Keys must stay paired or the value stops loading. No setter validates its input.
        _config.SetValue(StringDecoder.GetString(705265905), value)
    End Sub

    Public Function GetEndDate() As String
        Return _endDate
    End Function

    Public Sub SetEndDate(ByVal value As String)
        _endDate = value

        _config.SetValue(StringDecoder.GetString(705265889), value)
    End Sub

    Public Function GetDecoderFormatIndex() As Integer
        Return _decoderFormatIndex
    End Function

    Public Sub SetDecoderFormatIndex(ByVal value As Integer)
        _decoderFormatIndex = value

        _config.SetValue(StringDecoder.GetString(705265903), value)
    End Sub

    Public Function GetDatePattern() As String
        Return _datePattern
    End Function

    Public Sub SetDatePattern(ByVal value As String)
        _datePattern = value

        _config.SetValue(StringDecoder.GetString(705265802), _datePattern)
    End Sub

    Public Function GetEncoderFormatIndex() As Integer
        Return _encoderFormatIndex
    End Function

    Public Sub SetEncoderFormatIndex(ByVal value As Integer)
        _encoderFormatIndex = value

        _config.SetValue(StringDecoder.GetString(705265833), value)
    End Sub

    Public Function GetDateFormat() As String
        Return _dateFormat
    End Function

    Public Sub SetDateFormat(ByVal value As String)
        _dateFormat = value

        _config.SetValue(StringDecoder.GetString(705265732), _dateFormat)
    End Sub

    Public Function GetStoragePath() As String
        Return _storagePath
    End Function

    Public Function GetExportFolder() As String
        Return _exportFolder
    End Function

    Public Sub SetExportFolder(ByVal value As String)
        _exportFolder = value

        _config.SetValue(StringDecoder.GetString(705265763), _exportFolder)
    End Sub

    Public Function GetTheme() As String
        Return _theme
    End Function

    Public Sub SetTheme(ByVal value As String)
        _theme = value

        _config.SetValue(StringDecoder.GetString(705265690), _theme)
    End Sub

    Public Function GetTimeZoneId() As String
        Return _timeZoneId
    End Function

    Public Sub SetTimeZoneId(ByVal value As String)
        _timeZoneId = value

        _config.SetValue(StringDecoder.GetString(705265712), _timeZoneId)
    End Sub

    Private Sub LoadSettings()
        ' The storage path is always rebuilt from the common application data folder plus the
        ' config's company and product. It is never read from the store and has no setter.
        _storagePath = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), _config.Company, _config.Product, StringDecoder.GetString(705265698))

        ' load app options
        _startDate = _config.GetString(StringDecoder.GetString(705265905), _startDate)
        _endDate = _config.GetString(StringDecoder.GetString(705265889), _endDate)

        _location = _config.GetString(StringDecoder.GetString(705266128), _location)
        _theme = _config.GetString(StringDecoder.GetString(705265690), _theme)
        _datePattern = _config.GetString(StringDecoder.GetString(705265802), _datePattern)
        _exportFolder = _config.GetString(StringDecoder.GetString(705265763), _exportFolder)
        _timeZoneId = _config.GetString(StringDecoder.GetString(705265712), _timeZoneId)

        _decoderFormatIndex = _config.GetInt32(StringDecoder.GetString(705265903), _decoderFormatIndex)
        _encoderFormatIndex = _config.GetInt32(StringDecoder.GetString(705265833), _encoderFormatIndex)
        _dateFormat = _config.GetString(StringDecoder.GetString(705265732), _dateFormat)
    End Sub
End Class
