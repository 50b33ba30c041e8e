Option Strict On
Option Explicit On

''' <summary>
''' Provides a utility for converting sizes in binary prefix (KB, MB, GB) to values in bytes, and vice-versa.
''' </summary>
Public Class BinaryPrefixConverter

#Region "Member Variables"

    ''' <summary>
    ''' Both constructors overwrite this. CalculateBinaryPrefix never picks None, so None
    ''' appears only when a caller passes it.
    ''' </summary>
    Private m_binaryPrefix As BinaryPrefix = BinaryPrefix.None
    Private m_prefixValue As Long
    Private m_value As Long

#End Region 'Member Variables

#Region "Construtors"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="BinaryPrefixConverter"/> class.
    ''' </summary>
    ''' <param name="value">The initial size value, in bytes.</param>
    ''' <remarks>The optimal binary prefix will be automatically assigned.</remarks>
    Public Sub New(value As Long)
        ' Value is kept exactly as given. PrefixValue is derived from it and may lose
        ' precision.
        Me.m_value = value
        CalculateBinaryPrefix()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="BinaryPrefixConverter"/> class.
    ''' </summary>
    ''' <param name="prefixValue">The initial size value, as a multiple of the provided <paramref name="binaryPrefix" />.</param>
    ''' <param name="binaryPrefix">The binary prefix.</param>
    Public Sub New(prefixValue As Long, binaryPrefix As BinaryPrefix)
        Me.m_prefixValue = prefixValue
        Me.m_binaryPrefix = binaryPrefix
        CalculateValue()
    End Sub

#End Region 'Construtors

#Region "Properties"

    ''' <summary>
    ''' Gets the optimal or assigned binary prefix.
    ''' </summary>
    ''' <value>The binary prefix.</value>
    Public ReadOnly Property BinaryPrefix() As BinaryPrefix
        Get
            Return m_binaryPrefix
        End Get
    End Property

    ''' <summary>
    ''' Gets the size, in value units of the optimal or assigned binary prefix.
    ''' </summary>
    ''' <value>The prefix value.</value>
    Public ReadOnly Property PrefixValue() As Long
        Get
            Return m_prefixValue
        End Get
    End Property

    ''' <summary>
    ''' Gets the size value, in bytes.
    ''' </summary>
    ''' <value>The value.</value>
    Public ReadOnly Property Value() As Long
        Get
            Return m_value
        End Get
    End Property

#End Region 'Properties

#Region "Private Methods"

    ''' <summary>
    ''' Calculates the binary prefix.
    ''' </summary>
    Private Sub CalculateBinaryPrefix()
        ' Thresholds are successive powers of 1024. Integer division truncates, so 1536 bytes
        ' gives 1 Kilobyte, and PrefixValue times the unit no longer equals Value. Zero and
        ' negative sizes fall into the Byte case unchanged.
        Select Case Me.m_value
            Case < 1024L
                Me.m_prefixValue = Me.m_value
                Me.m_binaryPrefix = BinaryPrefix.Byte
            Case < 1048576L
                Me.m_prefixValue = Me.m_value \ 1024L
                Me.m_binaryPrefix = BinaryPrefix.Kilobyte
            Case < 1073741824L
                Me.m_prefixValue = Me.m_value \ 1048576L
                Me.m_binaryPrefix = BinaryPrefix.Megabyte
            Case < 1099511627776L
                Me.m_prefixValue = Me.m_value \ 1073741824L
                Me.m_binaryPrefix = BinaryPrefix.Gigabyte
            Case < 1125899906842624L
                Me.m_prefixValue = Me.m_value \ 1099511627776L
                Me.m_binaryPrefix = BinaryPrefix.Terabyte
            Case Else
                Me.m_prefixValue = Me.m_value \ 1125899906842624L
                Me.m_binaryPrefix = BinaryPrefix.Petabyte
        End Select
    End Sub

    ''' <summary>
    ''' Calculates the value, in bytes, from the prefix value and binary prefix.
    ''' </summary>
    Private Sub CalculateValue()
        ' The multiply runs in Double and CLng converts back. A product beyond Long range
        ' throws OverflowException, for example 8192 Petabyte, which is 2^63 bytes.
        Select Case Me.m_binaryPrefix
            Case BinaryPrefix.Petabyte
                Me.m_value = CLng(Me.m_prefixValue * 1125899906842624.0R)
            Case BinaryPrefix.Terabyte
                Me.m_value = CLng(Me.m_prefixValue * 1099511627776.0R)
            Case BinaryPrefix.Gigabyte
                Me.m_value = CLng(Me.m_prefixValue * 1073741824.0R)
            Case BinaryPrefix.Megabyte
                Me.m_value = CLng(Me.m_prefixValue * 1048576.0R)
            Case BinaryPrefix.Kilobyte
                Me.m_value = CLng(Me.m_prefixValue * 1024.0R)
            Case BinaryPrefix.Byte
                Me.m_value = Me.m_prefixValue
            ' None is treated as a plain byte count.
            Case BinaryPrefix.None
                Me.m_value = Me.m_prefixValue
        End Select
    End Sub

#End Region 'Private Methods

End Class
