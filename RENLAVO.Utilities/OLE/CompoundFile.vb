Imports System.IO
Imports OpenMcdf

Namespace OLE
    Public Enum STGType
        Invalid = 0
        Storage = 1
        Stream = 2
        Root = 5
    End Enum

    Public Enum DEColor
        Red = 0
        Black = 1
    End Enum

    ''' <summary>
    ''' One storage or stream of a compound file.
    ''' </summary>
    Public Class DirectoryEntry
        Friend Sub New(name As String, type As STGType, length As Long, parent As Storage)
            Me.Name = name
            Me.Type = type
            Me.Length = length
            Me.Parent = parent
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Type As STGType
        Public ReadOnly Property Length As Long
        Friend ReadOnly Property Parent As Storage
    End Class

    ''' <summary>
    ''' A compound (OLE structured storage) file that starts at an offset of a larger stream, as
    ''' found inside an image. The header and FAT tell how far it reaches (PhysicalLength); the
    ''' served OpenMcdf package reads its directory and streams.
    ''' </summary>
    Public Class CompoundFile
        Private Const FreeSector As UInteger = &HFFFFFFFFUI
        Private Shared ReadOnly Signature As Byte() = {&HD0, &HCF, &H11, &HE0, &HA1, &HB1, &H1A, &HE1}
        Private ReadOnly _root As RootStorage

        ''' <summary>
        ''' Throws InvalidDataException when no compound file header stands at start.
        ''' </summary>
        Public Sub New(stream As Stream, start As Long)
            StreamOffset = start
            PhysicalLength = MeasureLength(stream, start)
            _root = RootStorage.Open(New SubStream(stream, start, PhysicalLength), StorageModeFlags.LeaveOpen)
            DirectoryEntries.Add(New DirectoryEntry("Root Entry", STGType.Root, 0, Nothing))
            AddEntries(_root)
        End Sub

        Public ReadOnly Property StreamOffset As Long
        Public ReadOnly Property PhysicalLength As Long
        Public ReadOnly Property DirectoryEntries As New List(Of DirectoryEntry)

        Public Function GetStream(entry As DirectoryEntry) As Stream
            Return entry.Parent.OpenStream(entry.Name)
        End Function

        Private Sub AddEntries(storage As Storage)
            For Each info As EntryInfo In storage.EnumerateEntries()
                If info.Type = EntryType.Storage Then
                    DirectoryEntries.Add(New DirectoryEntry(info.Name, STGType.Storage, 0, storage))
                    AddEntries(storage.OpenStorage(info.Name))
                Else
                    DirectoryEntries.Add(New DirectoryEntry(info.Name, STGType.Stream, info.Length, storage))
                End If
            Next
        End Sub

        ''' <summary>
        ''' The header sector plus every sector up to the last one the FAT marks as used. The FAT
        ''' sectors are the first 109 header DIFAT entries and those of the DIFAT chain.
        ''' </summary>
        Private Shared Function MeasureLength(stream As Stream, start As Long) As Long
            Dim reader As New BinaryReader(stream)
            stream.Position = start
            If Not reader.ReadBytes(8).SequenceEqual(Signature) Then Throw New InvalidDataException("Compound file signature")
            stream.Position = start + &H1E
            Dim sectorSize As Integer = 1 << reader.ReadUInt16()
            stream.Position = start + &H44
            Dim difatSector As UInteger = reader.ReadUInt32()
            reader.ReadUInt32()
            Dim fatSectors As New List(Of UInteger)
            For i As Integer = 0 To 108
                fatSectors.Add(reader.ReadUInt32())
            Next
            Dim perSector As Integer = sectorSize \ 4
            Do While difatSector < &HFFFFFFFAUI
                stream.Position = start + (difatSector + 1L) * sectorSize
                For i As Integer = 0 To perSector - 2
                    fatSectors.Add(reader.ReadUInt32())
                Next
                difatSector = reader.ReadUInt32()
            Loop
            Dim lastUsed As Long = -1
            Dim index As Long = 0
            For Each fatSector As UInteger In fatSectors.Where(Function(s) s < &HFFFFFFFAUI)
                stream.Position = start + (fatSector + 1L) * sectorSize
                For i As Integer = 0 To perSector - 1
                    If reader.ReadUInt32() <> FreeSector Then lastUsed = index
                    index += 1
                Next
            Next
            Return (lastUsed + 2) * sectorSize
        End Function
    End Class
End Namespace
