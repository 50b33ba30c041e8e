Imports RENLAVO.Utilities.Configuration
Imports System.IO
Imports RENLAVO.Utilities


''' <summary>
''' Singleton settings cache. Each field holds a default, InitCache overwrites it from the XML
''' config, and each setter updates the field and the config together.
''' </summary>
Friend NotInheritable Class AppSettings
    Inherits RENLAVO.Utilities.Patterns.SingletonBase(Of AppSettings)

    Private ReadOnly _xmlConfig As XmlConfig

    ''' <summary>
    ''' Start date.
    ''' </summary>
    Private _startDate As String = DateTime.Now.AddYears(-10).ToString("")

    ''' <summary>
    ''' End date.
    ''' </summary>
    Private _endDate As String = DateTime.Now.AddYears(10).ToString("")

    ''' <summary>
    ''' Page size.
    ''' </summary>
    Private _pageSize As Integer = 0

    ''' <summary>
    ''' User name.
    ''' </summary>
    Private _userName As String = ""

    ''' <summary>
    ''' Retry limit.
    ''' </summary>
    Private _retryLimit As Integer = 0

    ''' <summary>
    ''' Server URL.
    ''' </summary>
    Private _serverUrl As String = ""

    ''' <summary>
    ''' Log folder path.
    ''' </summary>
    Private _logFolder As String = String.Empty

    ''' <summary>
    ''' Export folder path.
    ''' </summary>
    Private _exportFolder As String = EnvironmentHelper.GetDesktopFolder()

    ''' <summary>
    ''' Uninstall password.
    ''' </summary>
    Private _uninstallPassword As String = ""

    ''' <summary>
    ''' Theme.
    ''' </summary>
    Private _theme As String = ""

    ''' <summary>
    ''' Time zone id configured by the user.
    ''' </summary>
    Private _timeZoneId As String = TimeZoneInfo.Local.Id

    Private Const BARCODE_TYPES As String = "BarcodeTypes"

    Private Const DEVICE_FILE_NAME As String = "DeviceFileName"

    Private Const TIMEOUT As String = "Timeout"

    Private Const SCAN_MODE As String = "ScanMode"

    Private Const SKIN As String = "Skin"

    Private Const DECODE_FILE_FOLDER_PATH As String = "DecodeFileFolderPath"

    Private Const TIME_ZONE_ID As String = "TimeZoneId"

    Private Const UNINSTALL_PASSWORD As String = "UninstallPassword"

    ''' <summary>
    ''' Field initializers have run before this body, so InitCache can pass the defaults as
    ''' fallbacks for missing keys.
    ''' </summary>
    Private Sub New()
        _xmlConfig = New XmlConfig()
        InitCache()
    End Sub

    ''' <summary>
    ''' Gets start date.
    ''' </summary>
    ''' <returns>Start date.</returns>
    Public Function GetStartDate() As String
        Return _startDate
    End Function

    ''' <summary>
    ''' Sets start date.
    ''' </summary>
    ''' <param name="startDate">Start date.</param>
    Public Sub SetStartDate(startDate As String)
        ' "FirstDate" is written here and read in InitCache, so a rename must change both places.
        _startDate = startDate
        _xmlConfig.SetValue("FirstDate", startDate)
    End Sub

    ''' <summary>
    ''' Gets end date.
    ''' </summary>
    ''' <returns>End date.</returns>
    Public Function GetEndDate() As String
        Return _endDate
    End Function

    ''' <summary>
    ''' Sets end date.
    ''' </summary>
    ''' <param name="endDate">End date.</param>
    Public Sub SetEndDate(endDate As String)
        ' "ExpiredDate" is written here and read in InitCache, so a rename must change both
        ' places.
        _endDate = endDate
        _xmlConfig.SetValue("ExpiredDate", endDate)
    End Sub

    ''' <summary>
    ''' Gets page size.
    ''' </summary>
    ''' <returns>Page size.</returns>
    Public Function GetPageSize() As Integer
        Return _pageSize
    End Function

    ''' <summary>
    ''' Sets page size.
    ''' </summary>
    ''' <param name="pageSize">Page size.</param>
    Public Sub SetPageSize(pageSize As Integer)
        _pageSize = pageSize
        ' Page size is stored under the TIMEOUT key. InitCache reads it back from that key, so the
        ' two must stay paired.
        _xmlConfig.SetValue(TIMEOUT, pageSize)
    End Sub

    ''' <summary>
    ''' Gets user name.
    ''' </summary>
    ''' <returns>User name.</returns>
    Public Function GetUserName() As String
        Return _userName
    End Function

    ''' <summary>
    ''' Sets user name.
    ''' </summary>
    ''' <param name="userName">User name.</param>
    Public Sub SetUserName(userName As String)
        _userName = userName
        ' User name is stored under BARCODE_TYPES, which is the key InitCache reads it from.
        _xmlConfig.SetValue(BARCODE_TYPES, _userName)
    End Sub

    ''' <summary>
    ''' Gets retry limit.
    ''' </summary>
    ''' <returns>Retry limit.</returns>
    Public Function GetRetryLimit() As Integer
        Return _retryLimit
    End Function

    ''' <summary>
    ''' Sets retry limit.
    ''' </summary>
    ''' <param name="retryLimit">Retry limit.</param>
    Public Sub SetRetryLimit(retryLimit As Integer)
        _retryLimit = retryLimit
        ' Retry limit is stored under SCAN_MODE, which is the key InitCache reads it from.
        _xmlConfig.SetValue(SCAN_MODE, retryLimit)
    End Sub

    ''' <summary>
    ''' Gets server URL.
    ''' </summary>
    ''' <returns>Server URL.</returns>
    Public Function GetServerUrl() As String
        Return _serverUrl
    End Function

    ''' <summary>
    ''' Sets server URL.
    ''' </summary>
    ''' <param name="serverUrl">Server URL.</param>
    Public Sub SetServerUrl(serverUrl As String)
        _serverUrl = serverUrl
        ' Server URL is stored under DECODE_FILE_FOLDER_PATH, which is the key InitCache reads it
        ' from.
        _xmlConfig.SetValue(DECODE_FILE_FOLDER_PATH, _serverUrl)
    End Sub

    ''' <summary>
    ''' Gets log folder path.
    ''' </summary>
    ''' <returns>Log folder path.</returns>
    Public Function GetLogFolder() As String
        ' There is no setter. The value is only derived in InitCache and never read from the
        ' config.
        Return _logFolder
    End Function

    ''' <summary>
    ''' Gets export folder path.
    ''' </summary>
    ''' <returns>Export folder path.</returns>
    Public Function GetExportFolder() As String
        Return _exportFolder
    End Function

    ''' <summary>
    ''' Sets export folder path.
    ''' </summary>
    ''' <param name="exportFolder">Export folder path.</param>
    Public Sub SetExportFolder(exportFolder As String)
        _exportFolder = exportFolder
        ' Export folder is stored under DEVICE_FILE_NAME, which is the key InitCache reads it
        ' from.
        _xmlConfig.SetValue(DEVICE_FILE_NAME, _exportFolder)
    End Sub

    ''' <summary>
    ''' Gets theme.
    ''' </summary>
    ''' <returns>Theme.</returns>
    Public Function GetTheme() As String
        Return _theme
    End Function

    ''' <summary>
    ''' Sets theme.
    ''' </summary>
    ''' <param name="theme">Theme.</param>
    Public Sub SetTheme(theme As String)
        _theme = theme
        _xmlConfig.SetValue(SKIN, _theme)
    End Sub

    ''' <summary>
    ''' Gets time zone id.
    ''' </summary>
    ''' <returns>Time zone id.</returns>
    Public Function GetTimeZoneId() As String
        Return _timeZoneId
    End Function

    ''' <summary>
    ''' Sets time zone id.
    ''' </summary>
    ''' <param name="timeZoneId">Time zone id.</param>
    Public Sub SetTimeZoneId(timeZoneId As String)
        _timeZoneId = timeZoneId
        _xmlConfig.SetValue(TIME_ZONE_ID, _timeZoneId)
    End Sub

    ''' <summary>
    ''' Initializes cache.
    ''' </summary>
    Private Sub InitCache()
        ' Built as CommonApplicationData, then the company folder, the product folder and "Log".
        ' It depends on _xmlConfig, so it must run after the constructor creates it.
        _logFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
                                  _xmlConfig.CompanyFolder, _xmlConfig.ProductFolder, "Log")

        _startDate = _xmlConfig.GetString("FirstDate", _startDate)
        _endDate = _xmlConfig.GetString("ExpiredDate", _endDate)
        _uninstallPassword = _xmlConfig.GetString(UNINSTALL_PASSWORD, _uninstallPassword)
        _theme = _xmlConfig.GetString(SKIN, _theme)
        _userName = _xmlConfig.GetString(BARCODE_TYPES, _userName)
        _exportFolder = _xmlConfig.GetString(DEVICE_FILE_NAME, _exportFolder)
        _timeZoneId = _xmlConfig.GetString(TIME_ZONE_ID, _timeZoneId)


        ' GetInt32 falls back to the field's current value, 0 by default, when the key is absent.
        _pageSize = _xmlConfig.GetInt32(TIMEOUT, _pageSize)
        _retryLimit = _xmlConfig.GetInt32(SCAN_MODE, _retryLimit)
        _serverUrl = _xmlConfig.GetString(DECODE_FILE_FOLDER_PATH, _serverUrl)
    End Sub
End Class
