Imports System.IO
Imports System.Text
Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Extensions

''' <summary>
''' Header of a named entry: two big endian values and a null terminated name
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class NamedEntryHeader
    Implements IBinaryTryReadable

#Region "  Members  "

    ''' <summary>
    ''' First value
    ''' </summary>
    ''' <remarks></remarks>
    Private m_first_value As UInteger

    ''' <summary>
    ''' Second value
    ''' </summary>
    ''' <remarks></remarks>
    Private m_second_value As UInteger

    ''' <summary>
    ''' Entry name
    ''' </summary>
    ''' <remarks></remarks>
    Private m_name As String

    ''' <summary>
    ''' Stream position of the entry
    ''' </summary>
    ''' <remarks></remarks>
    Private m_position As Long

#End Region


#Region "  Methods  "

    ''' <summary>
    ''' This is the stream position where TryRead started, not the position after the name.
    ''' </summary>
    Public Function GetPosition() As Long
        Return m_position
    End Function

    Public Function GetFirstValue() As UInteger
        Return m_first_value
    End Function

    Public Function GetSecondValue() As UInteger
        Return m_second_value
    End Function

    Public Function GetName() As String
        Return m_name
    End Function

    ''' <summary>
    ''' Reads the entry header from the current reader position
    ''' </summary>
    ''' <param name="binary_reader"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TryRead(ByVal binary_reader As BinaryReader) As Boolean Implements IBinaryTryReadable.TryRead
        Dim result As Boolean
        Try
            ' The position is taken before anything is read. For example, an entry at 100 has its
            ' name starting at 108, after the two 4-byte values.
            m_position = binary_reader.BaseStream.Position
            ' Both values are read big endian, whatever the byte order of the platform.
            m_first_value = binary_reader.ReadUInt32BE()
            m_second_value = binary_reader.ReadUInt32BE()
            m_name = binary_reader.ReadNullTerminatedString(Encoding.UTF8)
            result = True
        Catch ex As Exception
            result = False
        End Try
        Return result
    End Function

#End Region

End Class
