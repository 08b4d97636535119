' Shows the shell's file-open dialog set up to pick folders and turns the user's choice into
' file-system paths. ShowDialog can start the dialog at SelectedPath and adds folder-only and
' file-system flags to the dialog's existing options. It then shows the dialog over the given
' window or the active one. Afterwards it writes the result to SelectedPath or, in multi-select
' mode, appends it to MultipleSelectedPaths. The COM dialog is created and released within each
' call, so the instance keeps only settings and results.
#Region " Imports "

Imports System.Runtime.InteropServices
Imports System.Windows.Forms

#End Region

Namespace Components

    ''' <summary>
    ''' Folder picker based on the Windows Vista+ native file open dialog.
    ''' </summary>
    ''' <remarks>
    ''' This class is implemented as a replacement for <see cref="System.Windows.Forms.FolderBrowserDialog"/>
    ''' </remarks>
    Public Class FolderBrowserNative
        Implements IDisposable

#Region "Declarations"

        Private ReadOnly _allowMultiSelect As Boolean = False
        ''' <summary>
        ''' Created only by the constructor that enables multi-select; with the parameterless
        ''' constructor, this field and MultipleSelectedPaths stay Nothing.
        ''' </summary>
        Private ReadOnly _multipleSelectedPaths As List(Of String)
        Private _selectedPath As String
        Private _disposed As Boolean

#End Region

#Region "Constructors"

        Public Sub New()

        End Sub

        Public Sub New(ByVal allowMultiSelect As Boolean)
            _allowMultiSelect = allowMultiSelect

            If (_allowMultiSelect) Then
                _multipleSelectedPaths = New List(Of String)()
            End If
        End Sub

#End Region

#Region "Destructor"

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

#Region "Properties"

        Public Property [SelectedPath]() As String
            Get
                Return _selectedPath
            End Get
            Set(ByVal Value As String)
                _selectedPath = Value
            End Set
        End Property

        Public ReadOnly Property [MultipleSelectedPaths]() As List(Of String)
            Get
                Return _multipleSelectedPaths
            End Get
        End Property

#End Region

#Region "Methods"

        Public Function [ShowDialog](ByVal owner As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult

            ' With no owner, the dialog is parented to the calling thread's active window.
            Dim hwnd As IntPtr = If((owner IsNot Nothing), owner.Handle, GetActiveWindow())

            Dim fileDialog As IFileOpenDialog = DirectCast(New FileOpenDialog(), IFileOpenDialog)

            Try
                If Not String.IsNullOrEmpty(Me.SelectedPath) Then
                    Dim ptr = IntPtr.Zero
                    Dim attributes As UInteger = 0

                    ' The start folder is applied only when the path converts to an ID list and
                    ' then to a shell item. The ID list is freed whether or not the shell item
                    ' could be made.
                    If ShellNativeMethods.SHILCreateFromPath(Me.SelectedPath, ptr, attributes) = 0 Then
                        Dim shellItem As IShellItem = Nothing

                        If ShellNativeMethods.SHCreateShellItem(IntPtr.Zero, IntPtr.Zero, ptr, shellItem) = 0 Then
                            fileDialog.MoveTo(shellItem)
                        End If

                        Marshal.FreeCoTaskMem(ptr)
                    End If
                End If

                Dim options As ShellNativeMethods.FOS = Nothing

                fileDialog.GetOptions(options)

                ' Keeps the existing options and adds the folder-picking and file-system-only
                ' flags; the multi-select flag is added below only when enabled.
                options = options Or ShellNativeMethods.FOS.FOS_PICKFOLDERS Or ShellNativeMethods.FOS.FOS_FORCEFILESYSTEM

                ' check to see if multi-select is turned on and if so add the appropriate flag to our options.
                If Not _allowMultiSelect Then
                    fileDialog.SetTimestamps(options)
                Else
                    fileDialog.SetTimestamps(options Or ShellNativeMethods.FOS.FOS_ALLOWMULTISELECT)
                End If

                ' A result of &H800704C7 maps to Cancel and any other non-zero result to Abort;
                ' only 0 goes on to read the selection.
                Dim hr = fileDialog.QueryStatus(hwnd)

                If hr = &H800704C7 Then
                    Return System.Windows.Forms.DialogResult.Cancel
                ElseIf hr <> 0 Then
                    Return System.Windows.Forms.DialogResult.Abort
                End If

                If Not _allowMultiSelect Then
                    Dim shellItem As IShellItem = Nothing

                    fileDialog.GetResult(shellItem)

                    Dim folderPath As String = String.Empty

                    shellItem.GetDisplayName(Shell.SIGDN.FILESYSPATH, folderPath)

                    Me.SelectedPath = folderPath
                Else
                    Dim shellItemArray As IShellItemArray = Nothing

                    ' Paths are appended without clearing the list, so results from earlier calls
                    ' on the same instance remain; items whose GetItemByIndex fails are skipped.
                    fileDialog.SwapItemList(shellItemArray)

                    Dim count As UInteger = 0

                    shellItemArray.GetCount(count)

                    For i As UInteger = 0 To (count - 1UI)
                        Dim shellItem As IShellItem = Nothing

                        If shellItemArray.GetItemByIndex(i, shellItem) = 0 Then
                            Dim folderPath As String = String.Empty
                            shellItem.GetDisplayName(Shell.SIGDN.FILESYSPATH, folderPath)
                            _multipleSelectedPaths.Add(folderPath)
                        End If
                    Next
                End If

                Return System.Windows.Forms.DialogResult.OK
            Finally
                ' Runs on every exit, including Cancel and Abort, so each call releases its COM
                ' dialog object.
                Marshal.ReleaseComObject(fileDialog)
            End Try
        End Function

        Public Shared Function IsSupportedPlatform() As Boolean
            ' Checks only that the OS major version is 6 or higher.
            Return (System.Environment.OSVersion.Version.Major >= 6)
        End Function

#End Region

#Region "Helper Methods"

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Only sets the flag; the fields hold no unmanaged resources, since the dialog is
            ' released inside ShowDialog.
            _disposed = True
        End Sub

#End Region

#Region "Imports"

        <DllImport("user32.dll", EntryPoint:="GetActiveWindow")> _
        Private Shared Function GetActiveWindow() As IntPtr
        End Function

#End Region

    End Class

End Namespace
