#Region "Imports"

Option Explicit On
Option Strict On
Option Infer Off

Imports System.Runtime.InteropServices

#End Region

Namespace Converters

  ''' <summary>
  ''' Overlays a 64-bit integer with its two unsigned 32-bit halves, in machine byte order (on a
  ''' little-endian machine, 4294967297 gives low 1 and high 1).
  ''' </summary>
  <StructLayout(LayoutKind.Explicit)>
  Public Structure Int64Converter

    <FieldOffset(0)> Public Int64 As Long

    <CLSCompliant(False)>
    <FieldOffset(0)> Public UInt32Low As UInteger

    <CLSCompliant(False)>
    <FieldOffset(4)> Public UInt32High As UInteger

  End Structure

End Namespace
