' Declares three COM interfaces for a shell file dialog, reached through runtime-callable
' wrappers: IModalWindow, IFileDialog extending it, and IFileOpenDialog extending that. They are
' IUnknown-based, so each call goes to the vtable slot given by the member's declaration position
' after the three IUnknown slots, not by its name. A derived ComImport interface does not inherit
' its base's slots in .NET, so each derived interface repeats the base's slot list in the same
' order before its own members. Inserting, deleting or reordering any line therefore shifts every
' later slot and makes calls reach a different native method.
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

<ComImport(), Guid("B4DB1657-70D7-485E-8E3E-6FCB5A5C1802"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
Friend Interface IModalWindow
    ''' <summary>
    ''' PreserveSig hands back the raw HRESULT as an Integer for the caller to test, instead of
    ''' throwing it as an exception; as the only member, this is 0-based slot 3.
    ''' </summary>
    <PreserveSig(), MethodImpl(MethodImplOptions.InternalCall)>
    Function QueryStatus(<[In]> ByVal owner As IntPtr) As Integer
End Interface

''' <summary>
''' The first declaration shadows IModalWindow's only member, so slot 3 keeps the same signature
''' here. Members without PreserveSig turn a failing HRESULT into a thrown exception and return
''' nothing.
''' </summary>
<ComImport(), Guid("42F85136-DB7E-439C-85F1-E4075D135FC8"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
Friend Interface IFileDialog
    Inherits IModalWindow

    <PreserveSig(), MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Function QueryStatus(<[In]> ByVal owner As IntPtr) As Integer
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub SetEntries(<[In]> ByVal count As UInteger, <[In], MarshalAs(UnmanagedType.LPArray)> ByVal entries As IntPtr)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub RemoveEntry(<[In]> ByVal index As UInteger)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub GetEntryCount(ByRef index As UInteger)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub GetEntryInfo(<[In], MarshalAs(UnmanagedType.Interface)> ByVal events As IntPtr, ByRef cookie As UInteger)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub SeekEntry(<[In]> ByVal cookie As UInteger)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub SetTimestamps(<[In]> ByVal options As ShellNativeMethods.DialogOptions)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub GetTimestamps(ByRef options As ShellNativeMethods.DialogOptions)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub CopyTo(<[In], MarshalAs(UnmanagedType.Interface)> ByVal item As IShellItem)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub MoveTo(<[In], MarshalAs(UnmanagedType.Interface)> ByVal item As IShellItem)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub Detach(<MarshalAs(UnmanagedType.Interface)> ByRef item As IShellItem)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub Attach(<MarshalAs(UnmanagedType.Interface)> ByRef item As IShellItem)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub SetName(<[In], MarshalAs(UnmanagedType.LPWStr)> ByVal name As String)
    ''' <summary>
    ''' The native string comes back through a pointer; the marshaller copies it into a managed
    ''' String and frees the native buffer with CoTaskMemFree.
    ''' </summary>
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub GetName(<MarshalAs(UnmanagedType.LPWStr)> ByRef name As String)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub SetComment(<[In], MarshalAs(UnmanagedType.LPWStr)> ByVal text As String)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub SetPath(<[In], MarshalAs(UnmanagedType.LPWStr)> ByVal text As String)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub SetLabel(<[In], MarshalAs(UnmanagedType.LPWStr)> ByVal text As String)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub GetCurrentEntry(<MarshalAs(UnmanagedType.Interface)> ByRef item As IShellItem)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub AddEntry(<[In], MarshalAs(UnmanagedType.Interface)> ByVal item As IShellItem, ByVal kind As ShellNativeMethods.PlaceKind)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub OpenEntry(<[In], MarshalAs(UnmanagedType.LPWStr)> ByVal text As String)
    ''' <summary>
    ''' MarshalAs Error passes the Integer to the native side as an HRESULT value.
    ''' </summary>
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub Close(<MarshalAs(UnmanagedType.Error)> ByVal result As Integer)
    ''' <summary>
    ''' ByRef passes the address of the caller's Guid, and In keeps the marshaller from copying it
    ''' back.
    ''' </summary>
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub SetClientGuid(<[In]> ByRef id As Guid)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub Commit()
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub Flush(<MarshalAs(UnmanagedType.Interface)> ByVal filter As IntPtr)
End Interface

''' <summary>
''' The first 24 declarations mirror IFileDialog's 24 in order, filling 0-based slots 3 to 26, so
''' the two members of its own land in slots 27 and 28.
''' </summary>
<ComImport(), Guid("D57C7288-D4AD-4768-BE02-9D969532D960"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
Friend Interface IFileOpenDialog
    Inherits IFileDialog

    <PreserveSig(), MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Function QueryStatus(<[In]> ByVal owner As IntPtr) As Integer
    ''' <summary>
    ''' Same slot as SetEntries, but entries is ByRef here, so the native side receives the address
    ''' of the IntPtr variable rather than its value.
    ''' </summary>
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub SetEntriesEx(<[In]> ByVal count As UInteger, <[In]> ByRef entries As IntPtr)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub RemoveEntry(<[In]> ByVal index As UInteger)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub GetEntryCount(ByRef index As UInteger)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub GetEntryInfo(<[In], MarshalAs(UnmanagedType.Interface)> ByVal events As IntPtr, ByRef cookie As UInteger)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub SeekEntry(<[In]> ByVal cookie As UInteger)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub SetTimestamps(<[In]> ByVal options As ShellNativeMethods.DialogOptions)
    ''' <summary>
    ''' Occupies the slot IFileDialog declares as GetTimestamps; position, not name, decides which
    ''' native method runs.
    ''' </summary>
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub GetOptions(ByRef options As ShellNativeMethods.DialogOptions)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub CopyTo(<[In], MarshalAs(UnmanagedType.Interface)> ByVal item As IShellItem)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub MoveTo(<[In], MarshalAs(UnmanagedType.Interface)> ByVal item As IShellItem)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub Detach(<MarshalAs(UnmanagedType.Interface)> ByRef item As IShellItem)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub Attach(<MarshalAs(UnmanagedType.Interface)> ByRef item As IShellItem)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub SetName(<[In], MarshalAs(UnmanagedType.LPWStr)> ByVal name As String)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub GetName(<MarshalAs(UnmanagedType.LPWStr)> ByRef name As String)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub SetComment(<[In], MarshalAs(UnmanagedType.LPWStr)> ByVal text As String)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub SetPath(<[In], MarshalAs(UnmanagedType.LPWStr)> ByVal text As String)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub SetLabel(<[In], MarshalAs(UnmanagedType.LPWStr)> ByVal text As String)
    ''' <summary>
    ''' Occupies the slot IFileDialog declares as GetCurrentEntry, so both names reach the same
    ''' native method.
    ''' </summary>
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub GetResult(<MarshalAs(UnmanagedType.Interface)> ByRef item As IShellItem)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub AddEntry(<[In], MarshalAs(UnmanagedType.Interface)> ByVal item As IShellItem, ByVal kind As ShellNativeMethods.PlaceKind)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub OpenEntry(<[In], MarshalAs(UnmanagedType.LPWStr)> ByVal text As String)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub Close(<MarshalAs(UnmanagedType.Error)> ByVal result As Integer)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub SetClientGuid(<[In]> ByRef id As Guid)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub Commit()
    <MethodImpl(MethodImplOptions.InternalCall)>
    Shadows Sub Flush(<MarshalAs(UnmanagedType.Interface)> ByVal filter As IntPtr)
    ''' <summary>
    ''' Both members past the mirrored block return an IShellItemArray wrapper through a ByRef
    ''' parameter.
    ''' </summary>
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub SwapItemList(<MarshalAs(UnmanagedType.Interface)> ByRef items As IShellItemArray)
    <MethodImpl(MethodImplOptions.InternalCall)>
    Sub LoadItemList(<MarshalAs(UnmanagedType.Interface)> ByRef items As IShellItemArray)
End Interface
