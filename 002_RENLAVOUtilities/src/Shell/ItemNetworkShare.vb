' Decodes a network share entry from a shell item's raw bytes. Three null-terminated strings
' follow a three-byte lead-in: name, network type and description, in that order.
Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Shell
    Public Class ItemNetworkShare
        Private ReadOnly _rootFolder As ItemRootFolder
        ''' <summary>
        ''' The fields start empty, so the properties return an empty string rather than Nothing
        ''' before ReadFrom runs or if it fails early.
        ''' </summary>
        Private _description As String = String.Empty
        Private _name As String = String.Empty
        Private _networkType As String = String.Empty

        Public Sub New(rootFolder As ItemRootFolder)
            Me._rootFolder = rootFolder
        End Sub

        Public ReadOnly Property Description As String
            Get
                Return Me._description
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return Me._name
            End Get
        End Property

        Public ReadOnly Property NetworkType As String
            Get
                Return Me._networkType
            End Get
        End Property

        Public Sub ReadFrom(data As Byte())
            Try
                Using reader As BinaryReader = New BinaryReader(data.ToMemoryStream())
                    reader.BaseStream.Seek(3, SeekOrigin.Begin)
                    ' Each read continues where the previous one stopped, so these three calls
                    ' must stay in this order.
                    Me._name = reader.ReadNullTerminatedAnsiString(65001)
                    Me._networkType = reader.ReadNullTerminatedAnsiString(65001)
                    Me._description = reader.ReadNullTerminatedAnsiString(65001)
                End Using
            Catch
                Throw
            End Try
        End Sub

    End Class
End Namespace
