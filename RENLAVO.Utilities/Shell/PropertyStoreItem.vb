' Reads consecutive SerializedPropertyStorage records into a list. Reading stops at a byte limit
' or at a record flagged as a terminator, whichever comes first. The limit is the constructor's
' size counted from the starting position, or the end of the stream when size is 0. Records
' accumulate in PropertyStore, so a second TryRead appends to the first.
Imports System.IO
Imports RENLAVO.Utilities.Serialization.PropertyStore

Namespace Shell
    Public Class PropertyStoreItem
        Implements IBinaryTryReadable
        ' Properties
        Public ReadOnly Property PropertyStore() As List(Of SerializedPropertyStorage)
            Get
                Return Me.mPropertyStore
            End Get
        End Property

        ' Methods
        Public Sub New(ByVal encoding As System.Text.Encoding, Optional ByVal size As UShort = 0)
            MyBase.New()

            If (encoding Is Nothing) Then
                Throw New ArgumentNullException("Encoding is not defined")
            End If

            Me.mEncoding = encoding
            Me.mSize = size
            Me.mPropertyStore = New List(Of SerializedPropertyStorage)()
        End Sub

        Public Function TryRead(ByVal reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
            Dim start As Long
            Dim index As Long
            Try
                start = reader.BaseStream.Position
                ' For example, size 40 at position 200 sets the limit to 240.
                If (Me.mSize > 0) Then
                    index = start + Me.mSize
                Else
                    index = reader.BaseStream.Length
                End If

                Do While (reader.BaseStream.Position < index)
                    Dim propertyStorage As New SerializedPropertyStorage(reader, Me.mEncoding)
                    ' The terminator is not added to the list. Moving index to the current
                    ' position makes the Finally block leave the stream just after the terminator
                    ' instead of at the limit.
                    If (propertyStorage.TerminatorFound = True) Then
                        index = reader.BaseStream.Position
                        Exit Do
                    End If

                    Me.mPropertyStore.Add(propertyStorage)
                Loop

                Return True
            Catch
                Return False
            Finally
                ' When the loop ends on the limit, the stream is set to exactly the limit, even if
                ' the last record stopped short of it or ran past it.
                reader.BaseStream.Position = index
            End Try
        End Function

        ' Fields
        Private ReadOnly mPropertyStore As List(Of SerializedPropertyStorage)
        Private ReadOnly mEncoding As System.Text.Encoding
        ''' <summary>
        ''' Held as Integer but set from a UShort, so the limit is at most 65535 bytes.
        ''' </summary>
        Private ReadOnly mSize As Integer
    End Class
End Namespace
