' Wraps an IntPtr in an explicit-layout structure whose only field sits at offset zero.
Imports System.Runtime.InteropServices

<StructLayout(LayoutKind.Explicit)> Friend Structure IntPtrUnion
    <FieldOffset(0)> Public Handle As IntPtr
End Structure
