' Turns a parsed IIDList back into the packed native form the Windows shell reads, then asks
' shell32 to resolve it to a file-system path or a desktop-absolute parsing name. ToPIDLBytes
' serialises the items and ToPIDLPointer copies those bytes into COM task memory. Each resolver
' frees that block in its Finally and returns Nothing instead of throwing.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Shell
    Public Module ItemIDListExtensions
        Public Enum SIGDN As UInteger
            NORMALDISPLAY = &H0
            URL = &H80068000UI
            FILESYSPATH = &H80058000UI
            DESKTOPABSOLUTEPARSING = &H80028000UI
        End Enum

        Public Function ToPIDLBytes(list As IIDList) As Byte()
            Dim memoryStream As New MemoryStream
            For Each item In list.Items
                Dim length As UShort = item.Length
                ' Length already includes these two prefix bytes, and BitConverter writes them in
                ' the machine's byte order.
                memoryStream.Write(BitConverter.GetBytes(length), 0, 2)
                memoryStream.Write(item.Data, 0, item.Data.Length)
            Next
            ' Two zero bytes form the empty terminating item the shell uses to find the end of the
            ' list.
            memoryStream.WriteByte(0)
            memoryStream.WriteByte(0)
            Return memoryStream.ToArray()
        End Function

        Public Function ToPIDLPointer(list As IIDList) As IntPtr
            Dim bytes As Byte() = ToPIDLBytes(list)
            ' The caller owns this block and must release it with Marshal.FreeCoTaskMem.
            Dim ptr As IntPtr = Marshal.AllocCoTaskMem(bytes.Length)
            Marshal.Copy(bytes, 0, ptr, bytes.Length)
            Return ptr
        End Function

        Public Function ResolveFileSystemPath(list As IIDList) As String
            Dim ptr As IntPtr = ToPIDLPointer(list)
            Try
                ' 260 characters matches the classic Windows MAX_PATH limit for the path this call
                ' writes.
                Dim stringBuilder As StringBuilder = New StringBuilder(260)
                If (SHGetPathFromIDListW(ptr, stringBuilder)) Then
                    Return stringBuilder.ToString()
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            Finally
                Marshal.FreeCoTaskMem(ptr)
            End Try
        End Function

        Public Function ResolveShellParsingName(ByVal list As IIDList) As String
            Dim pidl As IntPtr = ToPIDLPointer(list)
            Try
                Dim ppsz As IntPtr = IntPtr.Zero
                ' Zero is the success HRESULT; any other result falls through to Nothing.
                If (SHGetNameFromIDList(pidl, SIGDN.DESKTOPABSOLUTEPARSING, ppsz) = 0) Then
                    If (ppsz <> IntPtr.Zero) Then
                        Dim ShellParsingName As String = Marshal.PtrToStringUni(ppsz)
                        ' The shell allocates this string, so it is freed here after copying,
                        ' separately from the list block freed in Finally.
                        CoTaskMemFree(ppsz)
                        Return ShellParsingName
                    End If
                End If

                Return Nothing
            Catch ex As Exception
                Return Nothing
            Finally
                Marshal.FreeCoTaskMem(pidl)
            End Try
        End Function

#Region "Native Methods"

        <DllImport("shell32.dll", CharSet:=CharSet.Unicode)>
        Private Function SHGetPathFromIDListW(ByVal pidl As IntPtr, <Out()> ByVal pszPath As StringBuilder) As Boolean
        End Function

        <DllImport("shell32.dll", CharSet:=CharSet.Unicode)>
        Private Function SHGetNameFromIDList(ByVal pidl As IntPtr, ByVal sigdnName As SIGDN, ByRef ppszName As IntPtr) As Integer
        End Function

        <DllImport("ole32.dll")>
        Private Sub CoTaskMemFree(ByVal pv As IntPtr)
        End Sub

#End Region
    End Module
End Namespace
