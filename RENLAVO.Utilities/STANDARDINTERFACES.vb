' Declares two IUnknown-based COM interfaces for shell items and arrays of them; calls bind by
' vtable position after the three IUnknown slots, so member order must not change. Each
' IShellItemArray member and three of the five IShellItem members use PreserveSig and return an
' HResult for the caller to check. Clone and Compare instead raise an exception when the call
' fails.
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

''' <summary>
''' BindToHandler, GetItemAt and GetBindingContext return raw IntPtr results, which under COM rules
''' the caller must release, for example with Marshal.Release; GetItemByIndex yields an IShellItem
''' wrapper whose lifetime the runtime manages.
''' </summary>
<ComImport(), Guid("B63EA76D-1F85-456F-A19C-48159EFA858B"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
Friend Interface IShellItemArray
    <PreserveSig(), MethodImpl(MethodImplOptions.InternalCall)>
    Function BindToHandler(<[In], MarshalAs(UnmanagedType.Interface)> ByVal bindContext As IntPtr, <[In]> ByRef handlerId As Guid, <[In]> ByRef interfaceId As Guid, ByRef result As IntPtr) As HResult
    <PreserveSig(), MethodImpl(MethodImplOptions.InternalCall)>
    Function GetItemAt(<[In]> ByVal flags As Integer, <[In]> ByRef interfaceId As Guid, ByRef result As IntPtr) As HResult
    <PreserveSig(), MethodImpl(MethodImplOptions.InternalCall)>
    Function GetBindingContext(<[In]> ByRef key As IntPtr, <[In]> ByRef interfaceId As Guid, ByRef result As IntPtr) As HResult
    <PreserveSig(), MethodImpl(MethodImplOptions.InternalCall)>
    Function CompareItems(<[In]> ByVal mode As ShellNativeMethods.AttributeMode, <[In]> ByVal mask As ShellNativeMethods.ItemAttributes, ByRef attributes As ShellNativeMethods.ItemAttributes) As HResult
    <PreserveSig(), MethodImpl(MethodImplOptions.InternalCall)>
    Function GetCount(ByRef count As UInteger) As HResult
    <PreserveSig(), MethodImpl(MethodImplOptions.InternalCall)>
    Function GetItemByIndex(<[In]> ByVal index As UInteger, <MarshalAs(UnmanagedType.Interface)> ByRef item As IShellItem) As HResult
    <PreserveSig(), MethodImpl(MethodImplOptions.InternalCall)>
    Function GetParentItem(<MarshalAs(UnmanagedType.Interface)> ByRef enumerator As IntPtr) As HResult
End Interface

''' <summary>
''' GetDisplayName returns a native string, which the marshaller copies into a managed String and
''' frees with CoTaskMemFree.
''' </summary>
<ComImport(), Guid("43826D1E-E718-42EE-BC55-A1E261C37BFE"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
Friend Interface IShellItem
    <PreserveSig(), MethodImpl(MethodImplOptions.InternalCall)>
    Function BindToObject(<[In]> ByVal bindContext As IntPtr, <[In]> ByRef handlerId As Guid, <[In]> ByRef interfaceId As Guid, <Out(), MarshalAs(UnmanagedType.Interface)> ByRef result As IntPtr) As HResult
    ''' <summary>
    ''' No PreserveSig on Clone or on Compare, so a failing HRESULT surfaces as an exception rather
    ''' than a return value.
    ''' </summary>
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub Clone(<Out(), MarshalAs(UnmanagedType.Interface)> ByRef item As IShellItem)
    <PreserveSig(), MethodImpl(MethodImplOptions.InternalCall)>
    Function GetDisplayName(<[In]> ByVal kind As Shell.SIGDN, <MarshalAs(UnmanagedType.LPWStr)> ByRef name As String) As HResult
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub Compare(<[In]> ByVal mask As ShellNativeMethods.ItemAttributes, ByRef attributes As ShellNativeMethods.ItemAttributes)
    <PreserveSig(), MethodImpl(MethodImplOptions.InternalCall)>
    Function CompareWith(<[In], MarshalAs(UnmanagedType.Interface)> ByVal other As IShellItem, <[In]> ByVal hint As ItemCompareHint, ByRef order As Integer) As HResult
End Interface
