' Parses one path segment of a shell item array into its short name, DOS attributes and
' last-modified time. When the array's last two bytes give a positive offset, it hands the reader
' to LongFileNameData and copies back the long name and the created and accessed times.
Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Shell
    Public Class ItemPathComponent
        Private ReadOnly _rootFolder As ItemRootFolder
        Private _accessed As DateTime
        Private _attributes As FileAttributes
        Private _created As DateTime
        Private _lastModified As DateTime
        ''' <summary>
        ''' Both names start empty, so callers see an empty string rather than Nothing when ReadFrom
        ''' never runs or stops before reaching them.
        ''' </summary>
        Private _longName As String = String.Empty
        Private _shortName As String = String.Empty
        Private _flags As Byte
        Public Sub New(rootFolder As ItemRootFolder)
            _rootFolder = rootFolder
        End Sub
        Public ReadOnly Property Accessed As DateTime
            Get
                Return _accessed
            End Get
        End Property
        Public ReadOnly Property Attributes As FileAttributes
            Get
                Return _attributes
            End Get
        End Property
        Public ReadOnly Property Created As DateTime
            Get
                Return _created
            End Get
        End Property
        Public ReadOnly Property LastModified As DateTime
            Get
                Return _lastModified
            End Get
        End Property
        Public ReadOnly Property LongName As String
            Get
                Return _longName
            End Get
        End Property
        Public ReadOnly Property ShortName As String
            Get
                Return _shortName
            End Get
        End Property
        Public Sub ReadFrom(data() As Byte)
            ' An ArgumentOutOfRangeException is swallowed and keeps whatever fields were already
            ' read; all other exceptions propagate unchanged.
            Try
                Using reader As New BinaryReader(data.ToMemoryStream)
                    ' Offset 0 is never read. After the flags byte at offset 1 and four skipped
                    ' bytes, the DOS time sits at offset 6, the attributes at 10 and the short
                    ' name from 12.
                    reader.BaseStream.Seek(1, SeekOrigin.Begin)
                    _flags = reader.ReadByte
                    reader.Skip(4)
                    _lastModified = DateConverter.FromWinDos(reader.ReadUInt32)
                    _attributes = CType(reader.ReadInt16, FileAttributes)
                    _shortName = reader.ReadNullTerminatedAnsiString(65001)
                    ' The final two bytes store where the trailing block starts: an array ending
                    ' in 3C 00 gives 60, so LongFileNameData reads from position 60. Zero or less
                    ' means there is no block.
                    reader.BaseStream.Seek(-2, SeekOrigin.End)
                    Dim num As Integer = reader.ReadInt16
                    If num > 0 Then
                        Dim longNameData As New LongFileNameData(num)
                        longNameData.TryRead(reader)
                        _longName = longNameData.Name
                        _accessed = longNameData.Accessed
                        _created = longNameData.Created
                    End If
                End Using
            Catch e As ArgumentOutOfRangeException
            Catch
                Throw
            End Try
        End Sub
        Private Function Align(value As Long, alignment As Integer) As Long
            Return value + (alignment - value Mod alignment) Mod alignment
        End Function
    End Class
End Namespace
