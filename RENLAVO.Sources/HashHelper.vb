Imports RENLAVO.Utilities.Extensions

''' <summary>
''' Provides helper methods for formatting and validating
''' hash values.
''' </summary>
Public Class HashHelper

    ''' <summary>
    ''' Formats the raw hash bytes into a prettified
    ''' hash string.
    ''' </summary>
    ''' <param name="hashBytes">Raw hash bytes.</param>
    ''' <returns></returns>
    Public Shared Function HashBytesToString(hashBytes As Byte()) As String
        ' Bytes become lowercase hex in array order with no separators, so {&HAB, &H01} gives
        ' "ab01". Null or empty input gives an empty string.
        Dim hash As String = If(hashBytes.IsNullOrEmpty, String.Empty, BitConverter.ToString(hashBytes).Replace("-", String.Empty).ToLowerInvariant)

        If Not HashHelper.IsNullOrEmpty(hash) Then
            Return hash
        End If

        Return "<Not enough information available>"
    End Function

    ''' <summary>
    ''' Formats the raw GUID bytes into a prettified
    ''' GUID string.
    ''' </summary>
    ''' <param name="guidBytes">Raw GUID bytes.</param>
    ''' <returns></returns>
    Public Shared Function GuidBytesToString(guidBytes As Byte()) As String
        ' Bytes are shown in array order, not in the grouped System.Guid text layout.
        Dim guid As String = HashBytesToString(guidBytes)

        If Not HashHelper.IsNullOrEmpty(guid) Then
            Return guid
        End If

        Return "<Not enough information available>"
    End Function

    ''' <summary>
    ''' Validates whether <paramref name="hash"/> is empty
    ''' (i.e. all zeros).
    ''' </summary>
    ''' <param name="hash"></param>
    ''' <returns></returns>
    Public Shared Function IsNullOrEmpty(hash As String) As Boolean
        If String.IsNullOrWhiteSpace(hash) Then
            Return True
        ElseIf hash = New String("0"c, hash.Length) Then
            Return True
        End If

        Return False
    End Function

End Class
