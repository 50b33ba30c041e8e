Option Strict On
Option Explicit On

Imports System.IO

''' <summary>
''' Provides a class to search for a sequence of byte values in a stream.
''' </summary>
Public Class BufferedStreamSearcher

#Region "Member Variables"

    Private ReadOnly m_buffer As Byte()
    Private ReadOnly m_bufferLength As Integer

#End Region 'Member Variables

#Region "Constructors"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="BufferedStreamSearcher"/> class.
    ''' </summary>
    ''' <param name="stream">The stream.</param>
    Public Sub New(stream As Stream)
        If stream Is Nothing Then Throw New ArgumentNullException("stream")
        ' The whole stream is copied into memory once. CInt throws OverflowException for
        ' streams over Int32.MaxValue bytes.
        Me.m_bufferLength = CInt(stream.Length)
        Me.m_buffer = New Byte(Me.m_bufferLength - 1) {}
        ' The stream must support seeking. Its position is left wherever the read ended.
        stream.Seek(0, SeekOrigin.Begin)
        ' Read may return fewer bytes than asked, so it is called until the buffer is full.
        Dim total As Integer = 0
        Do While total < Me.m_bufferLength
            Dim count As Integer = stream.Read(Me.m_buffer, total, Me.m_bufferLength - total)
            If count = 0 Then Exit Do
            total += count
        Loop
    End Sub

#End Region 'Constructors

#Region "Properties"

    ''' <summary>
    ''' Gets the length of the buffer.
    ''' </summary>
    ''' <value>The length of the buffer.</value>
    Public ReadOnly Property BufferLength() As Integer
        Get
            Return Me.m_bufferLength
        End Get
    End Property

#End Region 'Properties

#Region "Public Methods"

    ''' <summary>
    ''' Gets the start index of a sequence within the buffer.
    ''' </summary>
    ''' <param name="sequence">The sequence.</param>
    ''' <returns>System.Int32.</returns>
    Public Function IndexOfSequence(sequence As Byte()) As Integer
        If sequence Is Nothing Then Throw New ArgumentNullException("sequence")
        If sequence.Length = 0 Then Throw New ArgumentException("The supplied sequence has a zero length.", "sequence")
        Dim seqLength As Integer = sequence.Length
        ' The upper bound keeps i + j inside the buffer. A sequence longer than the buffer
        ' makes the loop run zero times, giving -1.
        For i As Integer = 0 To Me.m_bufferLength - seqLength
            Dim match As Boolean = True
            For j As Integer = 0 To seqLength - 1
                ' This is a naive scan costing buffer length times sequence length. It returns
                ' the first occurrence only.
                If Me.m_buffer(i + j) <> sequence(j) Then
                    match = False
                    Exit For
                End If
            Next 'j
            If match Then
                Return i
            End If
        Next 'i
        Return -1
    End Function

#End Region 'Public Methods

End Class 'Class
