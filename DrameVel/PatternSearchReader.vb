Imports System.IO

''' <summary>
''' search the pattern, read the module checksum and payload 
''' </summary>
Friend NotInheritable Class PatternSearchReader
  Inherits BlockReaderBase
  '
  ' create new 
  Public Sub New(source As BinaryReader, start As Long, R As Boolean)
    MyBase.New()

    ' assign
    Me._reader = source
    Me._offset = start
    Me._isEncrypted = R

  End Sub
  '
  ' output 
  Public Overrides Sub Read()

    ' seek 
    Me._reader.BaseStream.Seek(Me._offset, SeekOrigin.Begin)

    ' search and read 
    Call Me.ReadModule(Me._reader)

  End Sub
  '
  ' find the pattern and read the module 
  Private Sub ReadModule(target As BinaryReader)

    ' derive offset 
    Dim searcher As New RENLAVO.Utilities.StreamSearcher(target.BaseStream, Me._offset, 5242880) With {.BufferLength = 131072, .Overlap = 7}
    Dim relpos As Long = searcher.FindPattern(StringResources2.GetString(-1982323766))

    ' check 
    Select Case relpos
      Case -1
        ' not valid, exit 
        Exit Sub
    End Select

    ' set 
    Dim xo As New SectionHeader2(relpos, Me._isEncrypted, Me._offset)

    ' load 
    xo.ReadFrom(target)

    ' create 
    Dim entry As New ModuleChecksumReader(xo)

    ' load 
    entry.ReadFrom(target)

    ' check the required items 
    If entry.ChecksumMatches() Then
      If entry.HasValidLength() Then
        '
        ' set 
        Me._secondaryBuffer = entry.GetPayload()

      End If
    End If

    ' exit 
    Exit Sub

  End Sub
End Class
