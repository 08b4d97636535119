' Decodes a hidden shell item whose layout depends on its version. Version 0 may yield a LongName,
' version 3 yields two dates, LongName and Resource, and other versions keep the raw bytes in
' Data. TryRead skips the 8-byte header and passes the reader to ReadVersion0 or ReadVersion3,
' which seek by absolute offsets. A False from either, or any exception, makes TryRead return
' False.
Imports System.IO
Imports RENLAVO.Utilities.Extensions
Imports System.ComponentModel
Imports Newtonsoft.Json


Namespace Shell
''' <summary>
''' Empty
''' </summary>
Partial Public Class HiddenItemEmpty
    Inherits HiddenItem

    Public Sub New(shellId As HiddenItemId, encoding As System.Text.Encoding)
        MyBase.New(shellId, Nothing, encoding)
    End Sub

    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DateCreated As DateTime?

    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public Property DateAccessed As DateTime?

    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public Property Resource As String

    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public Property LongName As String

    <JsonProperty(NullValueHandling:=NullValueHandling.Ignore)>
    Public ReadOnly Property Data As Byte()


    Public Overrides Function TryRead() As Boolean

        Try

            Using br As New BinaryReader(_hiddenItemId.Data.ToMemoryStream)

                br.Skip(8)

                Select Case _version

                    Case &H0
                        If Not ReadVersion0(br) Then
                            Return False
                        End If

                    Case &H3
                        If Not ReadVersion3(br) Then
                            Return False
                        End If

                    Case Else
                        _Data = _hiddenItemId.Data

                End Select
            End Using

            Return True

        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Needs at least 14 bytes. Items of 14 or 42 bytes keep their bytes in Data, and for the
    ''' 42-byte one a GUID at offset 8 is looked up in GuidMap first. Any other size gets LongName
    ''' as a null-terminated UTF-16 string starting at offset 10.
    ''' </summary>
    Private Function ReadVersion0(br As BinaryReader) As Boolean

        ' A True result from DataFormat.Requires counts as failure: the raw bytes are kept and
        ' False is returned.
        If DataFormat.Requires(br.BaseStream.Length >= &HE, String.Format("Taille minimale: {0} ({1})", CUShort(&HE), br.BaseStream.Length),
                    [GetType].ToString, "Taille inconnue") Then
            _Data = _hiddenItemId.Data
            Return False
        End If

        If _hiddenItemId.Size = CUInt(&HE) Then
            _Data = _hiddenItemId.Data
            Return True
        End If

        If _hiddenItemId.Size = CUInt(42) Then
            br.BaseStream.Position = 8
            GuidMap.GetDisplayName(br.ReadGuid)
            _Data = _hiddenItemId.Data
            Return True
        End If

        br.BaseStream.Position = 8
        br.ReadUInt16()
        Dim nameOffset As UInteger = &HA

        If nameOffset > 0 AndAlso nameOffset < br.BaseStream.Length Then
            br.BaseStream.Position = nameOffset
            LongName = br.ReadNullTerminatedUnicodeString
        End If

        Return True
    End Function

    ''' <summary>
    ''' After the header come creation and access dates at offsets 8 and 12, each converted by
    ''' DateConverter.FromWinDos. UInt16 offsets at 16 and 18 then locate a UTF-16 LongName and an
    ''' ANSI Resource, and at least 22 bytes are required.
    ''' </summary>
    Private Function ReadVersion3(br As BinaryReader) As Boolean

        If DataFormat.Requires(br.BaseStream.Length >= &H16, String.Format("Taille minimale: {0} ({1})", CUShort(&H16), br.BaseStream.Length),
                    [GetType].ToString, "Taille inconnue") Then
            _Data = _hiddenItemId.Data
            Return False
        End If

        DateCreated = DateConverter.FromWinDos(br.ReadUInt32)
        DateAccessed = DateConverter.FromWinDos(br.ReadUInt32)

        Dim secondPart As UInteger = br.ReadUInt16
        Dim nameOffsetKO As UInteger = br.ReadUInt16
        Dim saveOffset As Long = br.BaseStream.Position
        Dim offsetOK As Boolean = secondPart < br.BaseStream.Length AndAlso nameOffsetKO < br.BaseStream.Length

        ' Zero offsets and offsets at or past the stream end are skipped: in a 0x40-byte stream,
        ' 0x1C is read and 0x50 is not.
        If secondPart > 0 AndAlso secondPart < br.BaseStream.Length Then
            br.BaseStream.Position = secondPart
            LongName = br.ReadNullTerminatedUnicodeString
        End If

        If nameOffsetKO > 0 AndAlso nameOffsetKO < br.BaseStream.Length Then
            br.BaseStream.Position = nameOffsetKO
            Resource = br.ReadNullTerminatedAnsiString(_encoding)
        End If

        ' If both offsets lie inside the stream and more than 2 bytes remain after the last read,
        ' a UTF-16 string read from the current position replaces the ANSI Resource.
        If offsetOK AndAlso br.BytesLeft > 2 Then
            Resource = br.ReadNullTerminatedUnicodeString
        End If

        Return True

    End Function

End Class

End Namespace
