Namespace DiscUtils
''' <summary>
''' Base class representing a storage buffer.
''' </summary>
''' <remarks>Storage buffers are similar, conceptually, to System.IO.Stream, but
''' the design is symmetrical, supporting both read and write.  A single buffer
''' may be concurrently accessed by multiple threads, so implementations should
''' ensure they are thread-safe.</remarks>
Public MustInherit Class Buffer
	Inherits MarshalByRefObject
	Implements IBuffer
	''' <summary>
	''' Gets an enumeration of stored extents in the buffer, relative to position 0.
	''' </summary>
	''' <remarks>If there is no stored data in the buffer, the result is a single
	''' extent with Length = 0. Note this property returns all stored extents, use
	''' GetExtentsInRange() to return stored extents in a subset of the buffer.</remarks>
	Public Overridable ReadOnly Property Extents() As IEnumerable(Of StreamExtent) Implements IBuffer.Extents
		Get
			' Covers 0 to Capacity through GetExtentsInRange, so subclasses only need to override
			' that method.
			Return Me.GetExtentsInRange(0, Me.Capacity)
		End Get
	End Property
	''' <summary>
	''' The base Clear does not check CanWrite; it is rejected on a read-only buffer only if Write
	''' rejects it.
	''' </summary>
	Public MustOverride ReadOnly Property CanRead As Boolean Implements IBuffer.CanRead
	Public MustOverride ReadOnly Property CanWrite As Boolean Implements IBuffer.CanWrite
	''' <summary>
	''' Gets the current capacity of the buffer, expressed in bytes.
	''' </summary>
	Public MustOverride ReadOnly Property Capacity As Long Implements IBuffer.Capacity
	''' <summary>
	''' Clears bytes from the storage buffer.
	''' </summary>
	''' <param name="pos">The first byte to clear</param>
	''' <param name="count"></param>
	Public Overridable Sub Clear(ByVal pos As Long, ByVal count As Integer) Implements IBuffer.Clear
		' Writes count zero bytes from a newly allocated array, so memory use grows with count; a
		' count of 0 passes an empty array.
		Me.Write(pos, New Byte(count - 1) {}, 0, count)
	End Sub
	''' <summary>
	''' Flushes and data to disk. 
	''' </summary>
	''' <remarks>This is only guaranteed to reach the underlying buffer, but may not
	''' hit stable media. If you need stability you should add your own double-buffering
	''' or careful transactioning above this interface.</remarks>
	Public Overridable Sub Flush() Implements IBuffer.Flush
	End Sub
	''' <summary>
	''' Gets an enumeration of stored extents within a range.
	''' </summary>
	''' <param name="start">The offset of the first byte of interest</param>
	''' <param name="count">The number of bytes of interest</param>
	''' <returns>An enumeration of the stored extents within the range specified by
	''' start and count.  The extents are relative to position 0.</returns>
	''' <remarks>If the requested range contains no stored bytes, a single zero-length
	''' extent at position 0 is returned.</remarks>
	Public MustOverride Function GetExtentsInRange(ByVal start As Long, ByVal count As Long) As IEnumerable(Of StreamExtent) Implements IBuffer.GetExtentsInRange
	''' <summary>
	''' Reads data from the buffer.
	''' </summary>
	''' <param name="pos">Byte offset to read data from</param>
	''' <param name="buffer">The buffer to fill</param>
	''' <param name="offset">The first byte to fill in the buffer</param>
	''' <param name="count">The number of bytes to read</param>
	''' <returns>The number of bytes read</returns>
	Public MustOverride Function Read(ByVal pos As Long, ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer) As Integer Implements IBuffer.Read
	''' <summary>
	''' Extents reads Capacity on every access, so its range follows any change made here.
	''' </summary>
	Public MustOverride Sub SetCapacity(ByVal value As Long) Implements IBuffer.SetCapacity
	''' <summary>
	''' Writes data to the buffer.
	''' </summary>
	''' <param name="pos">Byte offset to write the data</param>
	''' <param name="buffer">The data to write</param>
	''' <param name="offset">The first byte to write in the buffer</param>
	''' <param name="count">The number of bytes to write</param>
	Public MustOverride Sub Write(ByVal pos As Long, ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer) Implements IBuffer.Write
End Class
End Namespace
