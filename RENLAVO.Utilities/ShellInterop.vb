Imports System.Runtime.InteropServices

''' <summary>
''' Windows shell constants for the COM interfaces of FileDialogInterop and STANDARDINTERFACES.
''' </summary>
Partial Friend NotInheritable Class ShellNativeMethods

    <Flags>
    Friend Enum FOS As UInteger
        FOS_PICKFOLDERS = &H20UI
        FOS_FORCEFILESYSTEM = &H40UI
        FOS_ALLOWMULTISELECT = &H200UI
    End Enum

    <Flags>
    Friend Enum DialogOptions As UInteger
        None = 0
    End Enum

    Friend Enum PlaceKind
        Bottom = 0
        Top = 1
    End Enum

    Friend Enum AttributeMode
        [And] = 1
        [Or] = 2
    End Enum

    <Flags>
    Friend Enum ItemAttributes As UInteger
        FileSystem = &H40000000UI
        Folder = &H20000000UI
    End Enum

End Class

Friend Enum HResult As Integer
    Ok = 0
    [False] = 1
    Cancelled = &H800704C7
End Enum

Friend Enum ItemCompareHint As UInteger
    Display = 0
    Canonical = &H10000000UI
End Enum

''' <summary>
''' The shell's FileOpenDialog coclass; FolderBrowserNative uses it through IFileOpenDialog.
''' </summary>
<ComImport, Guid("DC1C5A9C-E88A-4DDE-A5A1-60F82A20AEF7"), ClassInterface(ClassInterfaceType.None)>
Friend Class FileOpenDialog
End Class
