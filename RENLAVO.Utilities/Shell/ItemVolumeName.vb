' Reads a volume-name item: the name is the null-terminated string starting at offset 1, and every
' byte left after the name is read is kept unparsed in Data.
Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Shell
    Public Class ItemVolumeName
        Private ReadOnly _rootFolder As ItemRootFolder
        Private _name As String = String.Empty
        ''' <summary>
        ''' Stays Nothing until ReadFrom gets past the name; read errors propagate unchanged to the
        ''' caller.
        ''' </summary>
        Private _data() As Byte
        Public Sub New(rootFolder As ItemRootFolder)
            _rootFolder = rootFolder
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property Data() As Byte()
            Get
                Return _data
            End Get
        End Property
        Public Sub ReadFrom(data() As Byte)
            Try
                Using reader As New BinaryReader(data.ToMemoryStream)
                    reader.BaseStream.Seek(1, SeekOrigin.Begin)
                    _name = reader.ReadNullTerminatedAnsiString(65001)
                    _data = reader.ReadToEnd
                End Using
            Catch
                Throw
            End Try
        End Sub
    End Class
End Namespace
