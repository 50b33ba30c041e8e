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
    ''' Index of the decoder's input format.
    ''' </summary>
    Private _decoderFormatIndex As Integer = 0

    ''' <summary>
    ''' Date pattern of the decoded values.
    ''' </summary>
    Private _datePattern As String = ""

    ''' <summary>
    ''' Index of the encoder's output format.
    ''' </summary>
    Private _encoderFormatIndex As Integer = 0

    ''' <summary>
    ''' Date format of the encoder's date.
    ''' </summary>
    Private _dateFormat As String = ""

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
    ''' Gets the index of the decoder's input format.
    ''' </summary>
    ''' <returns>Index of the decoder's input format.</returns>
    Public Function GetDecoderFormatIndex() As Integer
        Return _decoderFormatIndex
    End Function

    ''' <summary>
    ''' Sets the index of the decoder's input format.
    ''' </summary>
    ''' <param name="decoderFormatIndex">Index of the decoder's input format.</param>
    Public Sub SetDecoderFormatIndex(decoderFormatIndex As Integer)
        _decoderFormatIndex = decoderFormatIndex
        ' The index is stored under the TIMEOUT key. InitCache reads it back from that key, so the
        ' two must stay paired.
        _xmlConfig.SetValue(TIMEOUT, decoderFormatIndex)
    End Sub

    ''' <summary>
    ''' Gets the date pattern of the decoded values.
    ''' </summary>
    ''' <returns>Date pattern of the decoded values.</returns>
    Public Function GetDatePattern() As String
        Return _datePattern
    End Function

    ''' <summary>
    ''' Sets the date pattern of the decoded values.
    ''' </summary>
    ''' <param name="datePattern">Date pattern of the decoded values.</param>
    Public Sub SetDatePattern(datePattern As String)
        _datePattern = datePattern
        ' The pattern is stored under BARCODE_TYPES, which is the key InitCache reads it from.
        _xmlConfig.SetValue(BARCODE_TYPES, _datePattern)
    End Sub

    ''' <summary>
    ''' Gets the index of the encoder's output format.
    ''' </summary>
    ''' <returns>Index of the encoder's output format.</returns>
    Public Function GetEncoderFormatIndex() As Integer
        Return _encoderFormatIndex
    End Function

    ''' <summary>
    ''' Sets the index of the encoder's output format.
    ''' </summary>
    ''' <param name="encoderFormatIndex">Index of the encoder's output format.</param>
    Public Sub SetEncoderFormatIndex(encoderFormatIndex As Integer)
        _encoderFormatIndex = encoderFormatIndex
        ' The index is stored under SCAN_MODE, which is the key InitCache reads it from.
        _xmlConfig.SetValue(SCAN_MODE, encoderFormatIndex)
    End Sub

    ''' <summary>
    ''' Gets the date format of the encoder's date.
    ''' </summary>
    ''' <returns>Date format of the encoder's date.</returns>
    Public Function GetDateFormat() As String
        Return _dateFormat
    End Function

    ''' <summary>
    ''' Sets the date format of the encoder's date.
    ''' </summary>
    ''' <param name="dateFormat">Date format of the encoder's date.</param>
    Public Sub SetDateFormat(dateFormat As String)
        _dateFormat = dateFormat
        ' The format is stored under DECODE_FILE_FOLDER_PATH, which is the key InitCache reads it
        ' from.
        _xmlConfig.SetValue(DECODE_FILE_FOLDER_PATH, _dateFormat)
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
        _datePattern = _xmlConfig.GetString(BARCODE_TYPES, _datePattern)
        _exportFolder = _xmlConfig.GetString(DEVICE_FILE_NAME, _exportFolder)
        _timeZoneId = _xmlConfig.GetString(TIME_ZONE_ID, _timeZoneId)


        ' GetInt32 falls back to the field's current value, 0 by default, when the key is absent.
        _decoderFormatIndex = _xmlConfig.GetInt32(TIMEOUT, _decoderFormatIndex)
        _encoderFormatIndex = _xmlConfig.GetInt32(SCAN_MODE, _encoderFormatIndex)
        _dateFormat = _xmlConfig.GetString(DECODE_FILE_FOLDER_PATH, _dateFormat)
    End Sub
End Class
