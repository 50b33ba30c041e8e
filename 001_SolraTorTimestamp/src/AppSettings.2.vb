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
    Private _quality As Integer
    Private _label As String
    Private _limit As Integer
    Private _prefix As String
    Private _storagePath As String
    Private _desktopFolder As String
    Private _location As String
    Private _owner As String
    Private _timeZoneId As String


    ''' <summary>
    ''' Defaults are assigned first because LoadSettings passes each current field value as the
    ''' fallback for a missing key.
    ''' </summary>
    Private Sub New()
        ' initialize defaults
        _startDate = Date.Now.AddYears(-10).ToString(StringDecoder.GetString(705277634))
        _endDate = Date.Now.AddYears(10).ToString(StringDecoder.GetString(705277634))
        _quality = 0
        _label = StringDecoder.GetString(705276952)
        _limit = 0
        _prefix = StringDecoder.GetString(705277533)
        _storagePath = String.Empty
        _desktopFolder = Coding.Utilities.EnvironmentHelper.GetDesktopFolder()
        _location = StringDecoder.GetString(705270187)
        _owner = StringDecoder.GetString(705265859)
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

    Public Function GetQuality() As Integer
        Return _quality
    End Function

    Public Sub SetQuality(ByVal value As Integer)
        _quality = value

        _config.SetValue(StringDecoder.GetString(705265903), value)
    End Sub

    Public Function GetLabel() As String
        Return _label
    End Function

    Public Sub SetLabel(ByVal value As String)
        _label = value

        _config.SetValue(StringDecoder.GetString(705265802), _label)
    End Sub

    Public Function GetLimit() As Integer
        Return _limit
    End Function

    Public Sub SetLimit(ByVal value As Integer)
        _limit = value

        _config.SetValue(StringDecoder.GetString(705265833), value)
    End Sub

    Public Function GetPrefix() As String
        Return _prefix
    End Function

    Public Sub SetPrefix(ByVal value As String)
        _prefix = value

        _config.SetValue(StringDecoder.GetString(705265732), _prefix)
    End Sub

    Public Function GetStoragePath() As String
        Return _storagePath
    End Function

    Public Function GetDesktopFolder() As String
        Return _desktopFolder
    End Function

    Public Sub SetDesktopFolder(ByVal value As String)
        _desktopFolder = value

        _config.SetValue(StringDecoder.GetString(705265763), _desktopFolder)
    End Sub

    Public Function GetOwner() As String
        Return _owner
    End Function

    Public Sub SetOwner(ByVal value As String)
        _owner = value

        _config.SetValue(StringDecoder.GetString(705265690), _owner)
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
        _owner = _config.GetString(StringDecoder.GetString(705265690), _owner)
        _label = _config.GetString(StringDecoder.GetString(705265802), _label)
        _desktopFolder = _config.GetString(StringDecoder.GetString(705265763), _desktopFolder)
        _timeZoneId = _config.GetString(StringDecoder.GetString(705265712), _timeZoneId)

        _quality = _config.GetInt32(StringDecoder.GetString(705265903), _quality)
        _limit = _config.GetInt32(StringDecoder.GetString(705265833), _limit)
        _prefix = _config.GetString(StringDecoder.GetString(705265732), _prefix)
    End Sub
End Class
