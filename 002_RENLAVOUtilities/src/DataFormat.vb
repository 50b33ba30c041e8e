' Provides two shared helpers, one to check a condition and one to take an exception, each with
' caller member name and file path that the compiler fills in when omitted.
Option Strict On
Option Explicit On
Option Infer Off

Public Class DataFormat

#Region "Methods"

  Public Shared Function Requires(ByVal condition As Boolean, Optional ByVal message As String = Nothing,
                                  <System.Runtime.CompilerServices.CallerMemberName> Optional ByVal memberName As String = Nothing,
                                  <System.Runtime.CompilerServices.CallerFilePath> Optional ByVal sourcefilePath As String = Nothing) As Boolean
    ' The result is inverted, so Requires(x > 0) with x = 0 returns True, meaning the requirement
    ' was not met.
    Return (Not (condition))
  End Function     ' End Function Requires

  Public Shared Sub ProcessingError(ByVal ex As Exception,
                                    <System.Runtime.CompilerServices.CallerMemberName> Optional ByVal memberName As String = Nothing,
                                    <System.Runtime.CompilerServices.CallerFilePath> Optional ByVal sourcefilePath As String = Nothing)
  End Sub


#End Region

End Class     ' End Class DataFormat
