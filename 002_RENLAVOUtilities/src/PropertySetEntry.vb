''' <summary>
''' This class stores information about the property set in the stream. The original structure is called PROPERTYIDOFFSET.
''' </summary>
''' <remarks>You can find out more about this structure online at <em>MSDN &gt; Structures &gt; PROPERTYIDOFFSET</em>.</remarks>
Public Class PropertySetEntry
    Public FMTID As Guid
    Public Offset As Int32

    Public Overrides Function ToString() As String
        ' Escaped braces wrap the GUID; Offset prints as uppercase hex without prefix, e.g. 48
        ' gives "30".
        Return String.Format("{{{0}}} : {1:X}", Me.FMTID.ToString(), Me.Offset)
    End Function
End Class
