Imports System.IO
Imports RENLAVO.Utilities.Extensions

Namespace Shell
Public Class HiddenItemFinder

    ''' <summary>
    ''' The byte marker searched for inside the stream.
    ''' </summary>
    Private Shared ReadOnly HIDDEN_ITEM As Byte() = {&H0, &HEF, &HBE}


    ''' <summary>
    ''' Returns the block offset or -1. The Finally always restores the caller's stream position.
    ''' </summary>
    Public Shared Function GetOffset(br As BinaryReader) As Integer

        Dim oldPosition As Long = br.BaseStream.Position
        Dim signatureOffset As Integer = Nothing
        Dim size As Integer = Nothing

        Try

            Dim searcher As New BufferedStreamSearcher(br.BaseStream)
            ' The block is taken to start 5 bytes before the marker. A match within the first 5
            ' bytes gives a negative offset and is rejected.
            signatureOffset = searcher.IndexOfSequence(HIDDEN_ITEM) - 5

            If signatureOffset > -1 Then
                br.BaseStream.Seek(-2, SeekOrigin.End)

                ' The last UInt16 of the stream is read as the size, less 2.
                size = br.ReadUInt16 - 2

                ' Test pour les éléments dont le début ne correspond pas au marqueur de début: 
                ' la taille de l'élément ID pointe vers la fin du flux

                If signatureOffset + 2 = size Then 'avant le marqueur de fin de l'item id
                    Return signatureOffset
                End If

                ' Otherwise the offset needs 12 bytes before it and 10 after it. For a 60-byte
                ' stream, that means 12 to 50.
                If signatureOffset >= 12 AndAlso signatureOffset <= br.BaseStream.Length - 10 Then
                    Return signatureOffset
                End If

                Return -1
            End If

            Return -1

        Finally
            br.BaseStream.Position = oldPosition
        End Try

    End Function

End Class
End Namespace
