' Turns an identifier list back into the native item identifier list layout and passes it to
' shell32 to resolve names. ToPIDLBytes writes each item as its 2-byte length followed by its
' payload, then a 2-byte zero terminator. ToPIDLPointer copies those bytes into COM task memory.
' Each resolve method builds that pointer, asks the shell for a path or parsing name, and frees
' the pointer in Finally.
Imports System.Text

Namespace Shell
Public Module ItemIDListExtensions
    Public Function ToPIDLBytes(list As IIDList) As Byte()
        Dim ms As New IO.MemoryStream
        For Each item As ItemID In list.Items
            Dim length As UInt16 = item.Length
            ' BitConverter writes the length in the machine's byte order, which is the same order
            ' the shell uses to read it from memory.
            ms.Write(System.BitConverter.GetBytes(length), 0, 2)
            ' Throws if an item's Data is Nothing.
            ms.Write(item.Data, 0, item.Data.Length)
        Next
        ' ITEMID null terminator
        ms.WriteByte(0)
        ms.WriteByte(0)
        Return ms.ToArray
    End Function

    Public Function ToPIDLPointer(list As IIDList) As IntPtr
        Dim idListData As Byte() = ToPIDLBytes(list)
        ' The caller owns this block and must release it with FreeCoTaskMem, as both resolve
        ' methods do.
        Dim idList As IntPtr = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(idListData.Length)
        Runtime.InteropServices.Marshal.Copy(idListData, 0, idList, idListData.Length)
        Return idList
    End Function

    Public Function ResolveFileSystemPath(list As IIDList) As String
        Dim idList As IntPtr = ToPIDLPointer(list)
        Try
            ' 260 characters is MAX_PATH, the buffer size the Win32 call expects to write into.
            Dim path As New StringBuilder(260)
            ' The call fails, giving Nothing here, when the list does not name a file system
            ' location, such as a virtual folder.
            If SHGetPathFromIDList(idList, path) Then
                Return path.ToString
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return ex.Message.ToString
        Finally
            System.Runtime.InteropServices.Marshal.FreeCoTaskMem(idList)
        End Try
    End Function
    Public Function ResolveShellParsingName(list As IIDList) As String
        Dim idList As IntPtr = ToPIDLPointer(list)
        Try
            Dim ptr As IntPtr = IntPtr.Zero
            ' Zero is S_OK. The shell allocates the returned string, so it is copied and then
            ' released with CoTaskMemFree.
            If SHGetNameFromIDList(idList, SIGDN.DESKTOPABSOLUTEPARSING, ptr) = 0 Then
                If ptr <> IntPtr.Zero Then
                    Dim name As String = System.Runtime.InteropServices.Marshal.PtrToStringUni(ptr)
                    CoTaskMemFree(ptr)
                    Return name
                End If
            End If
            Return Nothing
        Catch ex As Exception
            Return ex.Message.ToString
        Finally
            System.Runtime.InteropServices.Marshal.FreeCoTaskMem(idList)
        End Try
    End Function

    Public Enum SIGDN As UInteger
        NORMALDISPLAY = &H0UI
        DESKTOPABSOLUTEPARSING = &H80028000UI
        FILESYSPATH = &H80058000UI
        URL = &H80068000UI
    End Enum

    <System.Runtime.InteropServices.DllImportAttribute("shell32.dll", EntryPoint:="SHGetPathFromIDListW", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)>
    Private Function SHGetPathFromIDList(p0 As IntPtr,
                                         <System.Runtime.InteropServices.Out()> p1 As System.Text.StringBuilder) As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Bool)> Boolean
    End Function
    <System.Runtime.InteropServices.DllImportAttribute("shell32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)>
    Private Function SHGetNameFromIDList(p0 As IntPtr,
                                         p1 As SIGDN,
                                         ByRef p2 As IntPtr) As Integer
    End Function
    <System.Runtime.InteropServices.DllImportAttribute("ole32.dll")>
    Private Sub CoTaskMemFree(p0 As IntPtr)
    End Sub
End Module
End Namespace
