Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource module, for looking up localized strings, etc. (My.Resources, from Resources.resx).
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SolraTor.Timestamp.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Private Function GetText(name As String) As String
            Return ResourceManager.GetString(name, Culture)
        End Function

        Friend ReadOnly Property EncoderAspects_Header() As String
            Get
                Return GetText("EncoderAspects_Header")
            End Get
        End Property

        Friend ReadOnly Property EncoderDecoded_Header() As String
            Get
                Return GetText("EncoderDecoded_Header")
            End Get
        End Property

        Friend ReadOnly Property ValueWithError() As String
            Get
                Return GetText("ValueWithError")
            End Get
        End Property

        Friend ReadOnly Property DataType_Numeric() As String
            Get
                Return GetText("DataType_Numeric")
            End Get
        End Property

        Friend ReadOnly Property DataType_Little_Endian() As String
            Get
                Return GetText("DataType_Little_Endian")
            End Get
        End Property

        Friend ReadOnly Property DataType_Big_Endian() As String
            Get
                Return GetText("DataType_Big_Endian")
            End Get
        End Property

        Friend ReadOnly Property DataType_Text() As String
            Get
                Return GetText("DataType_Text")
            End Get
        End Property

        Friend ReadOnly Property CultureInfoDisplayName_Arabic_Libyan() As String
            Get
                Return GetText("CultureInfoDisplayName_Arabic_Libyan")
            End Get
        End Property

        Friend ReadOnly Property CultureInfoDisplayName_Portuguese_Portugal() As String
            Get
                Return GetText("CultureInfoDisplayName_Portuguese_Portugal")
            End Get
        End Property

        Friend ReadOnly Property CultureInfoDisplayName_Spanish_Spain() As String
            Get
                Return GetText("CultureInfoDisplayName_Spanish_Spain")
            End Get
        End Property

        Friend ReadOnly Property CultureInfoDisplayName_French_France() As String
            Get
                Return GetText("CultureInfoDisplayName_French_France")
            End Get
        End Property

        Friend ReadOnly Property CultureInfoDisplayName_English_UnitedKingdom() As String
            Get
                Return GetText("CultureInfoDisplayName_English_UnitedKingdom")
            End Get
        End Property

        Friend ReadOnly Property CultureInfoDisplayName_English_UnitedStates() As String
            Get
                Return GetText("CultureInfoDisplayName_English_UnitedStates")
            End Get
        End Property

        Friend ReadOnly Property CultureInfoDisplayName_German_Italy() As String
            Get
                Return GetText("CultureInfoDisplayName_German_Italy")
            End Get
        End Property

        Friend ReadOnly Property CultureInfoDisplayName_German_Germany() As String
            Get
                Return GetText("CultureInfoDisplayName_German_Germany")
            End Get
        End Property

        Friend ReadOnly Property CultureInfoDisplayName_Czech_CzechRepublic() As String
            Get
                Return GetText("CultureInfoDisplayName_Czech_CzechRepublic")
            End Get
        End Property

    End Module
End Namespace
