Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices.ComTypes
Imports System.Runtime.CompilerServices


''' <summary>
''' Declarations only. Both functions return an HRESULT as Int32 instead of throwing, so callers
''' must check for zero. The PIDL that SHILCreateFromPath writes to ppIdl is allocated by the shell,
''' and the caller must free it. rgflnOut is read as a mask on input and returns attributes.
''' </summary>
Friend NotInheritable Class ShellNativeMethods
    ''' <summary>
    ''' Takes a path and allocates and fills an ITEMIDLIST structure
    ''' that represents it.
    ''' </summary>
    ''' <param name="pszPath">Path to turn into a PIDL</param>
    ''' <param name="ppIdl">Unmanaged pointer to an ITEMIDLIST</param>
    ''' <param name="rgflnOut">Attributes of the item to be returned</param>
    ''' <returns>0 on success, otherwise failure code</returns>
    <DllImport("shell32.dll", EntryPoint:="SHILCreateFromPath")>
    Friend Shared Function SHILCreateFromPath(
    <MarshalAs(UnmanagedType.LPWStr)> ByVal pszPath As String,
    ByRef ppIdl As IntPtr, ByRef rgflnOut As UInt32) As Int32
    End Function

    ''' <summary>
    ''' Creates a shell item from an item identifier list.
    ''' </summary>
    ''' <param name="pidlParent">Pointer to the parent item identifier list</param>
    ''' <param name="psfRelative">Pointer to the parent folder interface</param>
    ''' <param name="pidlRelative">Pointer to the item identifier list relative to the parent</param>
    ''' <param name="ppv">Receives the shell item</param>
    ''' <returns>0 on success, otherwise failure code</returns>
    <DllImport("shell32.dll", EntryPoint:="SHCreateShellItem")>
    Friend Shared Function SHCreateShellItem(
    ByVal pidlParent As IntPtr, ByVal psfRelative As IntPtr,
    ByVal pidlRelative As IntPtr,
    <MarshalAs(UnmanagedType.Interface)>
        ByRef ppv As IShellItem) As Int32
    End Function

End Class
