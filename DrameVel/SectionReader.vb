Imports RENLAVO.Utilities.Serialization
Imports System.IO

''' <summary> Извлечение файлов из секции файлов </summary>
Friend Class SectionReader
  Inherits RecordReader

  ''' <summary>
  ''' Конструктор
  ''' <para>Предназначен для Извлечение файлов из секции файлов</para>
  ''' </summary>
  ''' <param name="grantedBR">Ридер</param>
  ''' <param name="grantedStart">Начало данных в файле образа</param>
  ''' <param name="grantedSize">Размер данных в файле образа</param>
  ''' <param name="grantedCdb">cdb</param>
  Public Sub New(grantedBR As BinaryReader, grantedStart As Long, grantedSize As Long, grantedCdb As DictionaryPersistence)

    ' The start offset is the block start and later the store key; the size is only passed through
    ' to the stored record.
    _offset2 = grantedStart
    _size = grantedSize
    _reader2 = grantedBR
    _context = grantedCdb

  End Sub

  ''' <summary> Извлечение файлов </summary>
  Public Overrides Sub Parse()

    _context.SetKind(GetState())
    ExtractSimple()

  End Sub

  ''' <summary> Извлечение файла </summary>
  Private Sub ExtractSimple()

    Dim Length As Integer
    Dim Value As Byte() = Nothing

    Try

      ' The 4-byte field at start+4 holds the block length in 128-byte units, e.g. 3 gives 384
      ' bytes.
      _reader2.BaseStream.Seek(_offset2 + 4L, SeekOrigin.Begin)
      Dim L = _reader2.ReadInt32() * 128
      Length = L
      ' Reading the field leaves the stream at start+8, so stepping back 8 returns to the block
      ' start and the copy includes the header.
      _reader2.BaseStream.Seek(-8L, SeekOrigin.Current)
      Dim V = _reader2.ReadBytes(Length)
      Value = V

    Catch
      ' Any seek or read error marks the block invalid and stores nothing.
      _isValid = False
      Return
    End Try

    ' Key 0 holds the block bytes, key 1 the start and key 2 the size.
    Dim bytes = DictionarySerializer.Serialize(New Dictionary(Of Integer, Object)() From {
      {0, Value},
      {1, _offset2},
      {2, _size}
    })

    _context.StoreBytes(bytes, _offset2)

    _isValid = True

  End Sub

End Class
