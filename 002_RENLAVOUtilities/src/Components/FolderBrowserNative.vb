' Shows the Windows shell folder picker through COM and reports the chosen folders. ShowDialog
' creates the file-open dialog object and may start it in the folder named by SelectedPath. It
' keeps the dialog's existing options and adds folder picking and file-system-only, plus
' multi-select when the Boolean constructor got True. The dialog is modal to an owner window, and
' the result is read back as file-system paths. A single pick overwrites SelectedPath, while a
' multiple pick is appended to MultipleSelectedPaths. The COM dialog is released in Finally on
' every return path.
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace Components
    Public Class FolderBrowserNative

        Implements IDisposable

        'locals ------------
        Private ReadOnly allowMultiSelect As Boolean = False
        ''' <summary>
        ''' Created only by the Boolean constructor when it receives True; otherwise it stays
        ''' Nothing, and so does MultipleSelectedPaths.
        ''' </summary>
        Private ReadOnly paths_ As List(Of String)
        Private path_ As String
        Private disposed_ As Boolean

        'interop constants ------------
        Private Const S_OK As Integer = 0
        ''' <summary>
        ''' HRESULT that Show returns when the user dismisses the dialog; it maps to
        ''' DialogResult.Cancel, while any other non-zero result maps to Abort.
        ''' </summary>
        Private Const HRESULT_CANCELLED_BY_USER As Integer = &H800704C7

        'interop calls ------------
        <DllImport("user32.dll")>
        Private Shared Function GetActiveWindow() As IntPtr
        End Function

        Public Sub New()

            allowMultiSelect = False

        End Sub

        Public Sub New(allowMultiSelect As Boolean)

            Me.allowMultiSelect = allowMultiSelect

            If allowMultiSelect Then
                Me.paths_ = New List(Of String)()
            End If

        End Sub

        Public Property SelectedPath As String
            Get
                Return path_
            End Get
            Set
                path_ = Value
            End Set
        End Property

        Public ReadOnly Property MultipleSelectedPaths As List(Of String)
            Get
                Return paths_
            End Get
        End Property

        Public Function ShowDialog(owner As IWin32Window) As DialogResult

            ' Without an owner, the calling thread's active window becomes the parent, so the
            ' dialog is still modal.
            Dim parentHwnd As IntPtr = If(owner IsNot Nothing, owner.Handle, GetActiveWindow())

            Dim frm As IFileDialog = New FileOpenDialogRCW()
            Try
                Dim pathToRoot As IShellItem = Nothing
                If Not String.IsNullOrEmpty(SelectedPath) Then

                    Dim rawPidl As System.IntPtr
                    Dim Sfgao As UInteger = 0
                    ' SelectedPath is parsed into an item ID list and wrapped as a shell item. If
                    ' either step fails, the dialog opens at its default folder. The ID list is
                    ' freed and the shell item released once SetFolder has used it.
                    If NativeMethods.SHParseDisplayName(SelectedPath, rawPidl, Sfgao) = NativeMethods.S_OK Then
                        If NativeMethods.SHCreateShellItem(IntPtr.Zero, IntPtr.Zero, rawPidl, pathToRoot) = NativeMethods.S_OK Then
                            frm.SetFolder(pathToRoot)
                            Marshal.ReleaseComObject(pathToRoot)
                        End If
                        Marshal.FreeCoTaskMem(rawPidl)
                    End If

                End If

                Dim flags As NativeMethods.FOS
                ' Reading the current options first keeps the dialog's defaults, so only the
                ' needed flags are added.
                frm.GetOptions(flags)
                flags = flags Or NativeMethods.FOS.FOS_PICKFOLDERS Or NativeMethods.FOS.FOS_FORCEFILESYSTEM

                If Not allowMultiSelect Then
                    frm.SetOptions(flags)
                Else
                    frm.SetOptions(flags Or NativeMethods.FOS.FOS_ALLOWMULTISELECT)
                End If

                Dim hr As Integer = frm.Show(parentHwnd)
                If hr = HRESULT_CANCELLED_BY_USER Then
                    Return DialogResult.Cancel
                ElseIf hr <> S_OK Then
                    Return DialogResult.Abort
                End If

                If Not allowMultiSelect Then

                    Dim shellItem As IShellItem = Nothing
                    frm.GetResult(shellItem)
                    Dim pathResult As String = String.Empty
                    shellItem.GetDisplayName(NativeMethods.SIGDN.SIGDN_FILESYSPATH, pathResult)
                    SelectedPath = pathResult

                Else

                    Dim shellItemArray As IShellItemArray = Nothing

                    frm.GetResults(shellItemArray)

                    Dim count As UInteger = 0

                    shellItemArray.GetCount(count)

                    For i As UInteger = 0 To count - 1UI

                        Dim shellItem As IShellItem = Nothing
                        If shellItemArray.GetItemAt(i, shellItem) = S_OK Then

                            Dim pathResult As String = String.Empty
                            shellItem.GetDisplayName(NativeMethods.SIGDN.SIGDN_FILESYSPATH, pathResult)
                            ' Paths are appended, so entries from earlier ShowDialog calls on the
                            ' same instance remain in the list.
                            paths_.Add(pathResult)

                        End If

                    Next

                End If

                Return DialogResult.OK
            Finally
                System.Runtime.InteropServices.Marshal.ReleaseComObject(frm)
            End Try

        End Function

        Public Shared Function IsSupportedPlatform() As Boolean

            ' Major version 6 and later are the Windows versions where the shell's IFileDialog
            ' interfaces exist.
            Return Environment.OSVersion.Version.Major >= 6

        End Function

        'dispose---------------------------------
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' Only the flag is set here, because the COM dialog is created and released inside
            ' each ShowDialog call.
            disposed_ = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

End Namespace
