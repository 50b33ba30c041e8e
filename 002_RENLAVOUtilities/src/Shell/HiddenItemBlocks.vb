' Defines the HiddenItem subclasses that read one block each from a BinaryReader. Every ReadFrom
' override calls the base reader inside a bare Try and, on any exception, sets IsValid to False
' instead of letting it escape, so callers learn of a failed read only from that flag. Most
' subclasses add nothing after the base read. HiddenItemBlock25 and HiddenItemBlock26 go on to
' read timestamps, and HiddenItemBlock29 goes straight to the block's trailer; all three then seek
' to the last two bytes of the block and read OffsetCheck. That seek uses BlockOffset and
' BlockSize, so both must hold the block's start position and length by the time the base read
' returns.
Imports System.IO


Namespace Shell
    ''' <summary>
    ''' Holds only what the base read captures; the stream is left wherever MyBase.ReadFrom stopped,
    ''' not moved to the end of the block.
    ''' </summary>
    Public Class HiddenItemBlock00 : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                ' A bare Catch traps every exception type, including a truncated stream, so this
                ' flag is the only trace of the failure.
                IsValid = False
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Same pass-through pattern as HiddenItemBlock00: no fields of its own and no seek to a
    ''' trailer.
    ''' </summary>
    Public Class HiddenItemBlock0E : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Any difference from the other pass-through blocks comes only from the runtime type, because
    ''' its read path is identical.
    ''' </summary>
    Public Class HiddenItemBlock10 : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlock13 : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlock14 : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlock16 : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlock17 : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlock19 : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlock1A : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlock1B : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlock1D : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlock1E : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Any exception thrown by the base read here is swallowed, and the reader is left at whatever
    ''' position the failure reached.
    ''' </summary>
    Public Class HiddenItemBlock21 : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlock25 : Inherits HiddenItem

        ''' <summary>
        ''' Backing fields for the three timestamp properties; they hold the default DateTime value
        ''' until ReadFrom assigns them.
        ''' </summary>
        Private _time1 As DateTime
        Private _time2 As DateTime
        Private _time3 As DateTime

        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
                ' Reads four bytes and discards them, only to step over them so that the next read
                ' starts on the first timestamp.
                reader.ReadInt32()
                ' Each ReadInt64 consumes eight bytes as a FILETIME tick count for
                ' DateConverter.FromFiletime, so the order Time1, Time2 matches the order in the
                ' stream.
                UnknownTime1 = DateConverter.FromFiletime(reader.ReadInt64())
                UnknownTime2 = DateConverter.FromFiletime(reader.ReadInt64())
                ' Only Version 1 carries a third timestamp; for any other version UnknownTime3
                ' keeps its previous value, which is the default DateTime on a new instance.
                If Me.Version = 1 Then
                    Me.UnknownTime3 = DateConverter.FromFiletime(reader.ReadInt64())
                End If
                ' Worked case: with BlockOffset 100 and BlockSize 40, this seeks to 138, and the
                ' UInt16 read covers bytes 138 and 139, leaving the reader at 140, the first byte
                ' after the block. Because the position is absolute, it does not matter whether
                ' two or three timestamps were read.
                reader.BaseStream.Seek(BlockOffset + BlockSize - 2, SeekOrigin.Begin)
                OffsetCheck = reader.ReadUInt16()
            Catch
                ' Timestamps assigned before the failing read keep their values, so a partly read
                ' block can show some times set while IsValid is False.
                IsValid = False
            End Try
        End Sub

        ''' <summary>
        ''' A plain field wrapper with no validation; ReadFrom fills it through this setter.
        ''' </summary>
        Public Property UnknownTime1() As DateTime
            Get
                Return _time1
            End Get
            Set(ByVal value As DateTime)
                _time1 = value
            End Set
        End Property

        Public Property UnknownTime2() As DateTime
            Get
                Return _time2
            End Get
            Set(ByVal value As DateTime)
                _time2 = value
            End Set
        End Property

        ''' <summary>
        ''' Set only when Version is 1 in this block type.
        ''' </summary>
        Public Property UnknownTime3() As DateTime
            Get
                Return _time3
            End Get
            Set(ByVal value As DateTime)
                _time3 = value
            End Set
        End Property
    End Class

    Public Class HiddenItemBlock26 : Inherits HiddenItem

        Private _time1 As DateTime
        Private _time2 As DateTime
        Private _time3 As DateTime

        ''' <summary>
        ''' Same layout as HiddenItemBlock25, except that the third timestamp is read on every call,
        ''' whatever the version.
        ''' </summary>
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
                reader.ReadInt32()
                UnknownTime1 = DateConverter.FromFiletime(reader.ReadInt64())
                UnknownTime2 = DateConverter.FromFiletime(reader.ReadInt64())
                ' A block that is too short throws EndOfStreamException here, and the Catch below
                ' turns that into IsValid = False.
                UnknownTime3 = DateConverter.FromFiletime(reader.ReadInt64())
                ' Absolute seek to the two trailer bytes, which puts the stream position after the
                ' block no matter how far the reads above got.
                reader.BaseStream.Seek(BlockOffset + BlockSize - 2, SeekOrigin.Begin)
                OffsetCheck = reader.ReadUInt16()
            Catch
                IsValid = False
            End Try
        End Sub

        Public Property UnknownTime1() As DateTime
            Get
                Return _time1
            End Get
            Set(ByVal value As DateTime)
                _time1 = value
            End Set
        End Property

        Public Property UnknownTime2() As DateTime
            Get
                Return _time2
            End Get
            Set(ByVal value As DateTime)
                _time2 = value
            End Set
        End Property

        Public Property UnknownTime3() As DateTime
            Get
                Return _time3
            End Get
            Set(ByVal value As DateTime)
                _time3 = value
            End Set
        End Property
    End Class

    Public Class HiddenItemBlock29 : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
                ' Skips any bytes between the end of the base read and the trailer without reading
                ' them, so only OffsetCheck is taken from the rest of the block.
                reader.BaseStream.Seek(BlockOffset + BlockSize - 2, SeekOrigin.Begin)
                OffsetCheck = reader.ReadUInt16()
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' The named block types from here on follow the same pass-through pattern, keeping only what
    ''' the base read produces.
    ''' </summary>
    Public Class HiddenItemBlockDocFindData : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlockIdFolderEx : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlockJunction : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlockNavigateMarker : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlockParentFolder : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlockPersonalized : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Like the other named blocks, this block does not check OffsetCheck, so its reader position
    ''' after the read depends wholly on the base read.
    ''' </summary>
    Public Class HiddenItemBlockRecycle : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlockRecycleBinOriginal : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlockRecycleBindData : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlockStartPaneData : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    Public Class HiddenItemBlockUrlFragment : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' The last pass-through block. Its read failures, like all the others, end up only in IsValid.
    ''' </summary>
    Public Class HiddenItemBlockUrlQuery : Inherits HiddenItem
        Public Overrides Sub ReadFrom(reader As IO.BinaryReader)
            Try
                MyBase.ReadFrom(reader)
            Catch
                IsValid = False
            End Try
        End Sub
    End Class
End Namespace
