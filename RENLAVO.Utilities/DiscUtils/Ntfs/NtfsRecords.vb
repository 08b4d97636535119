Imports System.IO
Imports System.Text

Namespace DiscUtils.Ntfs

    Public Enum AttributeType As UInteger
        None = 0
        StandardInformation = &H10
        AttributeList = &H20
        FileName = &H30
        ObjectId = &H40
        SecurityDescriptor = &H50
        VolumeName = &H60
        VolumeInformation = &H70
        Data = &H80
        IndexRoot = &H90
        IndexAllocation = &HA0
        Bitmap = &HB0
        ReparsePoint = &HC0
        ExtendedAttributesInformation = &HD0
        ExtendedAttributes = &HE0
        LoggedUtilityStream = &H100
        EndOfAttributes = &HFFFFFFFFUI
    End Enum

    ''' <summary>
    ''' A file record of the master file table ("FILE"): its header, with the update sequence
    ''' fixups applied per sector, and its attribute records up to the end marker.
    ''' </summary>
    Public Class FileRecord
        Private ReadOnly _sectorSize As Integer

        Public Sub New(sectorSize As Integer)
            _sectorSize = sectorSize
        End Sub

        Public ReadOnly Property SequenceNumber As UShort
        Public ReadOnly Property HardLinkCount As UShort
        Public ReadOnly Property Flags As UShort
        Public ReadOnly Property BaseFileReference As ULong
        Public ReadOnly Property Attributes As New List(Of AttributeRecord)

        ''' <summary>
        ''' Parses the record at offset; the record must hold the whole update sequence. A wrong
        ''' signature or a torn sector throws InvalidDataException. The bytes are changed in
        ''' place by the fixups.
        ''' </summary>
        Public Sub FromBytes(buffer As Byte(), offset As Integer)
            If Encoding.ASCII.GetString(buffer, offset, 4) <> "FILE" Then Throw New InvalidDataException("File record signature")
            Dim usaOffset As Integer = Utilities.ToUInt16LittleEndian(buffer, offset + 4)
            Dim usaCount As Integer = Utilities.ToUInt16LittleEndian(buffer, offset + 6)
            Dim usn As UShort = Utilities.ToUInt16LittleEndian(buffer, offset + usaOffset)
            For i As Integer = 1 To usaCount - 1
                Dim sectorEnd As Integer = offset + i * _sectorSize - 2
                If Utilities.ToUInt16LittleEndian(buffer, sectorEnd) <> usn Then Throw New InvalidDataException("File record update sequence")
                buffer(sectorEnd) = buffer(offset + usaOffset + i * 2)
                buffer(sectorEnd + 1) = buffer(offset + usaOffset + i * 2 + 1)
            Next
            _SequenceNumber = Utilities.ToUInt16LittleEndian(buffer, offset + &H10)
            _HardLinkCount = Utilities.ToUInt16LittleEndian(buffer, offset + &H12)
            _Flags = Utilities.ToUInt16LittleEndian(buffer, offset + &H16)
            _BaseFileReference = Utilities.ToUInt64LittleEndian(buffer, offset + &H20)

            Attributes.Clear()
            Dim position As Integer = offset + Utilities.ToUInt16LittleEndian(buffer, offset + &H14)
            Do While Utilities.ToUInt32LittleEndian(buffer, position) <> AttributeType.EndOfAttributes
                Dim record As New AttributeRecord()
                Dim length As Integer = record.ReadFrom(buffer, position)
                If length <= 0 Then Throw New InvalidDataException("Attribute record length")
                Attributes.Add(record)
                position += length
            Loop
        End Sub
    End Class

    ''' <summary>
    ''' The header of one attribute in a file record; a resident attribute also keeps its value.
    ''' </summary>
    Public Class AttributeRecord
        Public ReadOnly Property AttributeType As AttributeType
        Public ReadOnly Property IsNonResident As Boolean
        Public ReadOnly Property Name As String
        Public ReadOnly Property Flags As UShort
        Public ReadOnly Property AttributeId As UShort
        ''' <summary>
        ''' The value of a resident attribute; an empty array for a non-resident one.
        ''' </summary>
        Public ReadOnly Property Value As Byte()

        Public Function ReadFrom(buffer As Byte(), offset As Integer) As Integer
            _AttributeType = CType(Utilities.ToUInt32LittleEndian(buffer, offset), AttributeType)
            Dim length As Integer = Utilities.ToInt32LittleEndian(buffer, offset + 4)
            _IsNonResident = buffer(offset + 8) <> 0
            Dim nameLength As Integer = buffer(offset + 9)
            Dim nameOffset As Integer = Utilities.ToUInt16LittleEndian(buffer, offset + &HA)
            _Flags = Utilities.ToUInt16LittleEndian(buffer, offset + &HC)
            _AttributeId = Utilities.ToUInt16LittleEndian(buffer, offset + &HE)
            _Name = Encoding.Unicode.GetString(buffer, offset + nameOffset, nameLength * 2)
            If IsNonResident Then
                _Value = New Byte() {}
            Else
                Dim valueLength As Integer = Utilities.ToInt32LittleEndian(buffer, offset + &H10)
                Dim valueOffset As Integer = Utilities.ToUInt16LittleEndian(buffer, offset + &H14)
                _Value = New Byte(valueLength - 1) {}
                Array.Copy(buffer, offset + valueOffset, _Value, 0, valueLength)
            End If
            Return length
        End Function
    End Class

    ''' <summary>
    ''' An attribute of a file, its content offered as a buffer.
    ''' </summary>
    Public Class GenericAttribute
        Public Sub New(record As AttributeRecord)
            Me.Record = record
        End Sub

        Public ReadOnly Property Record As AttributeRecord

        Public ReadOnly Property AttributeType As AttributeType
            Get
                Return Record.AttributeType
            End Get
        End Property

        Public ReadOnly Property Content As IBuffer
            Get
                Return New Global.DiscUtils.Streams.StreamBuffer(New MemoryStream(Record.Value, False), Global.DiscUtils.Streams.Ownership.Dispose)
            End Get
        End Property

        ''' <summary>
        ''' The typed attribute for the record: file name, standard information, object id and
        ''' attribute list are decoded, any other type stays generic.
        ''' </summary>
        Public Shared Function FromRecord(record As AttributeRecord) As GenericAttribute
            Select Case record.AttributeType
                Case AttributeType.StandardInformation
                    Return New StandardInformationAttribute(record)
                Case AttributeType.FileName
                    Return New FileNameAttribute(record)
                Case AttributeType.ObjectId
                    Return New ObjectIdAttribute(record)
                Case AttributeType.AttributeList
                    Return New AttributeListAttribute(record)
                Case Else
                    Return New GenericAttribute(record)
            End Select
        End Function
    End Class

    Public Class StandardInformationAttribute
        Inherits GenericAttribute

        Public Sub New(record As AttributeRecord)
            MyBase.New(record)
            Dim value As Byte() = record.Value
            CreationTime = Utilities.ReadDateTime(value, 0)
            ModificationTime = Utilities.ReadDateTime(value, 8)
            MftChangeTime = Utilities.ReadDateTime(value, 16)
            LastAccessTime = Utilities.ReadDateTime(value, 24)
            FileAttributes = CType(Utilities.ToUInt32LittleEndian(value, 32), FileAttributes)
        End Sub

        Public ReadOnly Property CreationTime As Date
        Public ReadOnly Property ModificationTime As Date
        Public ReadOnly Property MftChangeTime As Date
        Public ReadOnly Property LastAccessTime As Date
        Public ReadOnly Property FileAttributes As FileAttributes
    End Class

    Public Class FileNameAttribute
        Inherits GenericAttribute

        Public Sub New(record As AttributeRecord)
            MyBase.New(record)
            Dim value As Byte() = record.Value
            ParentDirectory = Utilities.ToUInt64LittleEndian(value, 0) And &HFFFFFFFFFFFFUL
            CreationTime = Utilities.ReadDateTime(value, 8)
            ModificationTime = Utilities.ReadDateTime(value, 16)
            MftChangeTime = Utilities.ReadDateTime(value, 24)
            LastAccessTime = Utilities.ReadDateTime(value, 32)
            AllocatedSize = Utilities.ToUInt64LittleEndian(value, 40)
            RealSize = Utilities.ToUInt64LittleEndian(value, 48)
            FileAttributes = CType(Utilities.ToUInt32LittleEndian(value, 56), FileAttributes)
            FileNameNamespace = value(65)
            FileName = Encoding.Unicode.GetString(value, 66, value(64) * 2)
        End Sub

        ''' <summary>
        ''' The entry number of the parent folder (the sequence number is dropped).
        ''' </summary>
        Public ReadOnly Property ParentDirectory As ULong
        Public ReadOnly Property CreationTime As Date
        Public ReadOnly Property ModificationTime As Date
        Public ReadOnly Property MftChangeTime As Date
        Public ReadOnly Property LastAccessTime As Date
        Public ReadOnly Property AllocatedSize As ULong
        Public ReadOnly Property RealSize As ULong
        Public ReadOnly Property FileAttributes As FileAttributes
        Public ReadOnly Property FileNameNamespace As Byte
        Public ReadOnly Property FileName As String
    End Class

    Public Class ObjectIdAttribute
        Inherits GenericAttribute

        Public Sub New(record As AttributeRecord)
            MyBase.New(record)
            ObjectId = Utilities.ToGuidLittleEndian(record.Value, 0)
        End Sub

        Public ReadOnly Property ObjectId As Guid
    End Class

    ''' <summary>
    ''' A file record with its attributes typed.
    ''' </summary>
    Public Class MasterFileTableEntry
        Public Sub New(record As FileRecord)
            Me.Record = record
            Attributes = record.Attributes.Select(AddressOf GenericAttribute.FromRecord).ToList()
        End Sub

        Public ReadOnly Property Record As FileRecord
        Public ReadOnly Property Attributes As List(Of GenericAttribute)
    End Class

    ''' <summary>
    ''' One entry of an attribute list: which attribute (type, name, first cluster) lives in
    ''' which file record. Records sort by type, then name, then first cluster.
    ''' </summary>
    Public Class AttributeListRecord
        Implements IComparable(Of AttributeListRecord)

        Public ReadOnly Property Type As AttributeType
        Public ReadOnly Property Size As Integer
        Public ReadOnly Property Name As String
        Public ReadOnly Property StartVcn As ULong
        Public ReadOnly Property BaseFileReference As ULong
        Public ReadOnly Property AttributeId As UShort

        ''' <summary>
        ''' Returns the record length; 0 (padding, or a type of 0) ends a list.
        ''' </summary>
        Public Function ReadFrom(buffer As Byte(), offset As Integer) As Integer
            _Type = CType(Utilities.ToUInt32LittleEndian(buffer, offset), AttributeType)
            If _Type = AttributeType.None Then Return 0
            _Size = Utilities.ToUInt16LittleEndian(buffer, offset + 4)
            Dim nameLength As Integer = buffer(offset + 6)
            Dim nameOffset As Integer = buffer(offset + 7)
            _StartVcn = Utilities.ToUInt64LittleEndian(buffer, offset + 8)
            _BaseFileReference = Utilities.ToUInt64LittleEndian(buffer, offset + &H10)
            _AttributeId = Utilities.ToUInt16LittleEndian(buffer, offset + &H18)
            _Name = Encoding.Unicode.GetString(buffer, offset + nameOffset, nameLength * 2)
            Return _Size
        End Function

        Public Sub Dump(writer As TextWriter, indent As String)
            writer.WriteLine($"{indent}ATTRIBUTE LIST RECORD {Type} '{Name}' id {AttributeId} vcn {StartVcn} in record {BaseFileReference And &HFFFFFFFFFFFFUL}")
        End Sub

        Public Function CompareTo(other As AttributeListRecord) As Integer Implements IComparable(Of AttributeListRecord).CompareTo
            Dim result As Integer = Type.CompareTo(other.Type)
            If result = 0 Then result = String.CompareOrdinal(Name, other.Name)
            If result = 0 Then result = StartVcn.CompareTo(other.StartVcn)
            Return result
        End Function
    End Class

    ''' <summary>
    ''' The public view of an attribute list record.
    ''' </summary>
    Public Class AttributeListEntry
        Private ReadOnly _record As AttributeListRecord

        Public Sub New(record As AttributeListRecord)
            _record = record
        End Sub

        Public ReadOnly Property AttributeType As AttributeType
            Get
                Return _record.Type
            End Get
        End Property

        Public ReadOnly Property AttributeName As String
            Get
                Return _record.Name
            End Get
        End Property

        Public ReadOnly Property StartVcn As ULong
            Get
                Return _record.StartVcn
            End Get
        End Property

        ''' <summary>
        ''' The entry number of the file record that holds the attribute.
        ''' </summary>
        Public ReadOnly Property BaseFileRecord As ULong
            Get
                Return _record.BaseFileReference And &HFFFFFFFFFFFFUL
            End Get
        End Property

        Public ReadOnly Property AttributeId As UShort
            Get
                Return _record.AttributeId
            End Get
        End Property
    End Class

End Namespace
