' Inflates zlib-compressed bytes by calling zlib's native uncompress function into a buffer sized
' by the caller.
Imports System.Runtime.InteropServices

Namespace Compression
	Public Class ZLib
		<DllImport("zlib.dll", EntryPoint:="uncompress", CallingConvention:=CallingConvention.Cdecl)>
		Private Shared Function uncompress(pDestination() As Byte, ByRef destinationLength As Integer, pSource() As Byte, sourceLength As Integer) As Integer
		End Function

		Public Shared Function Decompress(source() As Byte, originalLength As Integer) As Byte()
			Dim result(originalLength - 1) As Byte

			' The length goes in by reference as the buffer capacity and comes back as the count
			' written, but the returned array keeps its full size.
			uncompress(result, originalLength, source, source.Length)

			Return result
		End Function
	End Class
End Namespace
