' Reads one length-prefixed block. The layout is a 16-bit block size, then a 32-bit signature, a
' 16-bit properties size and a 16-bit count, then an optional SerializedPropertyStorage decoded
' with the encoding given to the constructor. TryRead returns False when the block runs past the
' stream, when the signature differs, or on any exception. Whatever the outcome, its Finally block
' sets the stream position to the block offset plus the block size, so blocks can be read one
' after another.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Utilities.Serialization.PropertyStore

Namespace Shell
    Public Class PropertyStorageItem
        Implements IBinaryTryReadable
        ' Properties
        Public ReadOnly Property BlockOffset() As Long
            Get
                Return Me.mOffset
            End Get
        End Property

        Public ReadOnly Property BlockSize() As UShort
            Get
                Return Me.mBlockSize
            End Get
        End Property

        Public Property PropertyStorage() As SerializedPropertyStorage
            Get
                Return Me.mPropertyStorage
            End Get
            Set(ByVal value As SerializedPropertyStorage)
                Me.mPropertyStorage = value
            End Set
        End Property

        ' Methods
        Public Sub New(ByVal encoding As System.Text.Encoding)
            MyBase.New()
            Me.mEncoding = encoding
        End Sub

        Public Function TryRead(ByVal reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
            Try
                Me.mBlockSize = reader.ReadUInt16()

                ' The offset is taken after the size field, so the size counts only the bytes that
                ' follow it. For example, size 20 read at position 100 gives offset 102, and the
                ' stream is left at 122.
                Me.mOffset = reader.BaseStream.Position
                If (Me.mOffset + Me.mBlockSize) > reader.BaseStream.Length Then
                    Return False
                End If

                Dim sig = reader.ReadUInt32()
                If sig <> PropertyStorageItem.Signature Then
                    Return False
                End If

                Dim propertiesSize As UShort = reader.ReadUInt16()
                Dim count = reader.ReadUInt16()

                ' The count value is handed to the Skip extension and is not kept.
                If (count > 0) Then
                    reader.Skip(count)
                End If

                ' With a properties size of zero, PropertyStorage keeps its previous value, which
                ' is Nothing on a new instance.
                If (propertiesSize > 0) Then
                    Me.PropertyStorage = New SerializedPropertyStorage(reader, Me.mEncoding)
                End If
                Return True

            Catch
                Return False
            Finally
                ' This runs after every Return and after the Catch, so callers never need to
                ' reposition the stream themselves.
                reader.BaseStream.Position = Me.mOffset + Me.mBlockSize
            End Try
        End Function

        ' Fields
        Public Const Signature As UInteger = 597942229UI
        Private ReadOnly mEncoding As System.Text.Encoding
        Private mOffset As Long
        Private mBlockSize As UShort
        Private mPropertyStorage As SerializedPropertyStorage
    End Class
End Namespace
