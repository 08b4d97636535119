' Parses a recycle hidden item. Version 3 goes through TryReadV3, which reads two dates and two
' 16-bit string offsets, then follows those offsets to fill LongName and Resource. Other versions
' keep the raw bytes in Data.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports Newtonsoft.Json

Namespace Shell
Public Class HiddenItemRecycle
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub

    Private _data As Byte()
    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public ReadOnly Property Data As Byte()
        Get
            Return Me._data
        End Get
    End Property

    Private _dateCreated As Date
    Public Property DateCreated As Date
        Get
            Return Me._dateCreated
        End Get
        Set(value As Date)
            Me._dateCreated = value
        End Set
    End Property

    Private _dateAccessed As Date
    Public Property DateAccessed As Date
        Get
            Return Me._dateAccessed
        End Get
        Set(value As Date)
            Me._dateAccessed = value
        End Set
    End Property

    Private _resource As String
    Public Property Resource As String
        Get
            Return Me._resource
        End Get
        Set(value As String)
            Me._resource = value
        End Set
    End Property

    Private _longName As String
    Public Property LongName As String
        Get
            Return Me._longName
        End Get
        Set(value As String)
            Me._longName = value
        End Set
    End Property

    Public Overrides Function TryRead() As Boolean
        ' There is no Try block here, so a read that throws reaches the caller instead of
        ' returning False. Only TryReadV3 reports a format failure as False.
        Using br As New BinaryReader(Me._hiddenItemId.Data.ToMemoryStream())
            br.Skip(8)
            Select Case Me._version
                Case 3
                    Return Me.TryReadV3(br)
                Case Else
                    Me._data = Me._hiddenItemId.Data
            End Select
        End Using
        Return True
    End Function

    Private Function TryReadV3(br As BinaryReader) As Boolean
        ' When DataFormat.Requires returns True for the 22-byte minimum, which counts the 8-byte
        ' header, the raw bytes are kept and False is returned.
        If DataFormat.Requires(br.BaseStream.Length >= 22,
                               $"Data format is at least {CUShort(22)} bytes at length but is {br.BaseStream.Length}",
                               NameOf(HiddenItemRecycle),
                               NameOf(Me.TryReadV3)) Then
            Me._data = Me._hiddenItemId.Data
            Return False
        End If

        Me.DateCreated = DateConverter.FromWinDos(br.ReadUInt32())
        Me.DateAccessed = DateConverter.FromWinDos(br.ReadUInt32())
        ' Offsets are absolute within the item data, header included, because they are assigned
        ' straight to the stream position.
        Dim longNameOffset As UInteger = br.ReadUInt16()
        Dim resourceOffset As UInteger = br.ReadUInt16()

        Dim containsTwoStingsInEntry = br.BaseStream.Position
        Dim validLongNameWithResource = longNameOffset < br.BaseStream.Length AndAlso
                                        resourceOffset < br.BaseStream.Length
        ' A zero offset means no string, and offsets at or past the end are ignored.
        If longNameOffset > 0 AndAlso longNameOffset < br.BaseStream.Length Then
            br.BaseStream.Position = longNameOffset
            Me.LongName = br.ReadNullTerminatedUnicodeString()
        End If

        If resourceOffset > 0 AndAlso resourceOffset < br.BaseStream.Length Then
            br.BaseStream.Position = resourceOffset
            Me.Resource = br.ReadNullTerminatedAnsiString(Me._encoding)
        End If

        ' Example: length 60, long name offset 22, resource offset 0. LongName is read from byte
        ' 22 and Resource is skipped. Both offsets count as in range, so if more than 2 bytes
        ' follow the long name's terminator, the next Unicode string becomes Resource, replacing
        ' any ANSI one.
        If validLongNameWithResource AndAlso
            br.BytesLeft() > 2 Then
            Me.Resource = br.ReadNullTerminatedUnicodeString()
        End If
        Return True
    End Function
End Class

End Namespace
