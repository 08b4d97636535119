' Parses one fixed-size record that describes a deleted file, choosing the layout from the record
' size given to the constructor. Size 282 reads a 260-byte path in the supplied encoding, then the
' index, drive id, a 64-bit file time and the file size. Larger sizes read a 260-byte ASCII short
' name, the same numeric fields, then a 520-byte UTF-16 path. Smaller sizes fail. A zero first
' path byte marks the entry as removed, and the path's first character is then replaced by a
' letter derived from the drive id. Errors make TryRead return False rather than throw.
Imports System.IO
Imports System.Text
Imports RENLAVO.Utilities.Extensions

Namespace Shell
    Public Class RecycleDataEntry
        Implements IBinaryTryReadable
        ' Properties
        Public ReadOnly Property OriginalFilePath() As String
            Get
                Return Me.mFilePath
            End Get
        End Property

        Public ReadOnly Property Index() As Integer
            Get
                Return Me.mIndex
            End Get
        End Property

        Public ReadOnly Property DriveId() As Integer
            Get
                Return Me.mDriveId
            End Get
        End Property

        Public ReadOnly Property DeletedDate() As DateTime
            Get
                Return Me.mDeletedDate
            End Get
        End Property

        Public ReadOnly Property IsRemoved() As Boolean
            Get
                Return Me.mIsRemoved
            End Get
        End Property

        Public ReadOnly Property FileSize() As UInteger
            Get
                Return Me.mFileSize
            End Get
        End Property

        Public ReadOnly Property ShortName() As String
            Get
                Return Me.mAnsiFilePath
            End Get
        End Property

        ' Methods
        Public Sub New(ByVal encoding As System.Text.Encoding, ByVal size As Integer)
            If (encoding Is Nothing) Then
                Throw New ArgumentNullException("Encoding is not defined")
            End If

            Me.mEncoding = encoding
            Me.mSize = size
        End Sub

        Public Function TryRead(ByVal reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
            Try
                Me.mStartOffset = reader.BaseStream.Position

                ' Exactly 282 takes the layout further down; above 282 takes the extended layout;
                ' below 282 returns False without reading anything.
                If (Me.mSize <> 282) Then
                    If (Me.mSize > 282) Then
                        Dim arrayBytes As Byte() = reader.ReadBytes(260)
                        ' Only trailing null characters are trimmed; this value is exposed as
                        ' ShortName and is set only in this branch.
                        Me.mAnsiFilePath = System.Text.Encoding.ASCII.GetString(arrayBytes).TrimEnd(Convert.ToChar(0))
                        ' Tested on the raw byte before decoding, so the flag does not depend on
                        ' how the encoding maps a zero byte.
                        Me.mIsRemoved = (arrayBytes(0) = 0)
                        Me.mIndex = reader.ReadInt32()
                        Me.mDriveId = reader.ReadInt32()
                        Me.mDriveAcronym = ToDriveLetter(Me.DriveId)
                        Me.mDeletedDate = DateConverter.FromFiletime(reader.ReadInt64())
                        Me.mFileSize = reader.ReadUInt32()
                        ' 520 bytes hold 260 UTF-16 characters.
                        Dim arrayBytesUnicode As Byte() = reader.ReadBytes(520)
                        Me.mFilePath = System.Text.Encoding.Unicode.GetString(arrayBytesUnicode).TrimEnd(Convert.ToChar(0))
                        If (Me.mIsRemoved = True) Then
                            ' Substring(1) drops the first character and the drive letter takes
                            ' its place. An empty path throws here, which the Catch turns into
                            ' False.
                            Me.mFilePath = Me.mDriveAcronym & Me.mFilePath.Substring(1)
                        End If

                        Return True
                    End If

                    Return False
                End If

                ' The fields read in this layout total 260 + 4 + 4 + 8 + 4 = 280 bytes. TryRead
                ' does not seek to mStartOffset plus mSize afterwards.
                Dim arrayBytesXp As Byte() = reader.ReadBytes(260)
                ' This layout decodes with the constructor's encoding rather than a fixed one.
                Me.mFilePath = Me.mEncoding.GetString(arrayBytesXp).TrimEnd(Convert.ToChar(0))
                Me.mIsRemoved = (arrayBytesXp(0) = 0)
                Me.mIndex = reader.ReadInt32()
                Me.mDriveId = reader.ReadInt32()
                Me.mDriveAcronym = ToDriveLetter(Me.DriveId)
                ' The substitution happens before the date and size are read, so an exception here
                ' leaves both unset.
                If (Me.mIsRemoved = True) Then
                    Me.mFilePath = Me.mDriveAcronym & Me.mFilePath.Substring(1)
                End If

                Me.mDeletedDate = DateConverter.FromFiletime(reader.ReadInt64())
                Me.mFileSize = reader.ReadUInt32()

                Return True
            Catch
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Adds the low byte of the drive id to the code of "A". For example, 2 gives C.
        ''' </summary>
        Private Function ToDriveLetter(ByVal value As Integer) As Char
            Return Convert.ToChar((value And &HFF) + Asc("A"))
        End Function

        ''' <summary>
        ''' Reads a fixed number of bytes and decodes those before the first zero byte. It returns
        ''' Nothing when IndexOf reports a position of 0 or less.
        ''' </summary>
        Private Function ReadString(ByVal reader As BinaryReader, ByVal length As Integer, ByVal encoding As System.Text.Encoding) As String
            Dim str As String = Nothing

            ' A one-element array holding a zero byte, used as the search pattern.
            Dim buffer As Byte() = New Byte(0) {}
            Dim value As Byte() = reader.ReadBytes(length)
            Dim index As Integer = ByteArrayExtension.IndexOf(value, buffer)
            If (index > 0) Then
                str = encoding.GetString(value, 0, index)
            End If

            Return str
        End Function

        ' Fields
        Private mStartOffset As Long
        Private ReadOnly mEncoding As System.Text.Encoding
        Private ReadOnly mSize As Integer
        Private mFilePath As String
        Private mIndex As Integer
        Private mDriveId As Integer
        Private mDeletedDate As System.DateTime
        Private mFileSize As UInteger
        Private mIsRemoved As Boolean
        Private mAnsiFilePath As String
        Private mDriveAcronym As Char
    End Class
End Namespace
