' Parses a binary shell item into a flag byte, a code page, a URL string and an optional trailing
' data block, which the read-only properties then expose. Until ReadFrom runs, Url is empty, Data
' is Nothing and the numbers are zero; the root folder given to the constructor is only stored.
Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Shell
    Public Class ShellItemUri

        Private baseFolder As ItemRootFolder

        Private cPage As Integer
        Private _data As Byte()
        Private flags As Byte
        Private _url As String = String.Empty

        Public Sub New(ByVal rootFolder As ItemRootFolder)
            baseFolder = rootFolder
        End Sub

        ''' <summary>
        ''' Gets the code page used by <see cref="ShellItemUri"/>.
        ''' </summary>
        Public ReadOnly Property CodePage() As Integer
            Get
                Return cPage
            End Get
        End Property

        Public ReadOnly Property Data() As Byte()
            Get
                Return Me._data
            End Get
        End Property

        Public ReadOnly Property Flag() As Byte
            Get
                Return flags
            End Get
        End Property

        Public ReadOnly Property Url() As String
            Get
                Return Me._url
            End Get
        End Property

        Public Sub ReadFrom(ByVal data As Byte())
            Try
                Using br As BinaryReader = New BinaryReader(data.ToMemoryStream())
                    ' Byte 0 is skipped; the flag is byte 1, the code page is bytes 2 to 5 in
                    ' little-endian order, and the URL text starts at byte 6.
                    br.BaseStream.Seek(1, SeekOrigin.Begin)
                    flags = br.ReadByte()
                    Me.cPage = br.ReadInt32()
                    Me._url = br.ReadNullTerminatedUnicodeString()

                    br.BaseStream.Seek(2, SeekOrigin.Current)

                    ' The length-prefixed block is read only when bytes remain, so on a later call
                    ' with a shorter blob, Data keeps its earlier value.
                    If br.BaseStream.Position < br.BaseStream.Length Then
                        Dim length As Integer = br.ReadInt32()
                        Me._data = br.ReadBytes(length)
                    End If
                End Using
            Catch ex As Exception
                Throw
            End Try
        End Sub

    End Class
End Namespace
