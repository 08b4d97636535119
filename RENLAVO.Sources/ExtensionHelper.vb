Imports System.Convert
Imports System.NotSupportedException
Imports RENLAVO.Utilities
Imports RENLAVO.Utilities.Extensions
Imports RENLAVO.Sources.Streams.InvalidImageException

''' <summary>
''' Generates and interprets unique file extensions, which correspond to various
''' image types.
''' </summary>
Public Class ExtensionHelper

    ''' <summary>
    ''' Generates the extension for this image, given
    ''' <paramref name="segmentNumber"/> and
    ''' <paramref name="imageType"/>.
    ''' </summary>
    ''' <param name="segmentNumber">Segment identifier.</param>
    ''' <param name="imageType">Image type to use.</param>
    Public Shared Function GetFileExtension(segmentNumber As Integer, imageType As ImageType) As String
        ' Only these five image types have generators. Any other value throws instead of returning
        ' an empty string.
        Select Case imageType
            Case Sources.ImageType.E01
                Return GetEX01FileExtension(segmentNumber, "E"c)
            Case Sources.ImageType.Ex01
                ' Ex01 and Lx01 go through the three-character overload, which puts 'x' after the
                ' initial letter.
                Return GetEX01FileExtension(segmentNumber, "E"c, "x"c)
            Case Sources.ImageType.L01
                Return GetEX01FileExtension(segmentNumber, "L"c)
            Case Sources.ImageType.Lx01
                Return GetEX01FileExtension(segmentNumber, "L"c, "x"c)
            Case Sources.ImageType.Smart
                Return GetSMARTFileExtension(segmentNumber)
            Case Else
                Throw New NotSupportedException(String.Format("This extension generator does not support the image type {0}.", imageType))
        End Select
    End Function

    ''' <summary>
    ''' Generates the extension for this image, given
    ''' <paramref name="segmentNumber"/> and 
    ''' <paramref name="rootFileExtension"/>.
    ''' </summary>
    ''' <param name="segmentNumber">Segment identifier.</param>
    ''' <param name="rootFileExtension">Root file extension to append onto on the segment number.</param>
    Public Shared Function GetFileExtension(segmentNumber As Integer, rootFileExtension As String) As String

        ' A blank root is rejected before the segment number is checked. A negative segment raises
        ' InvalidImageException, not ArgumentException.
        If String.IsNullOrWhiteSpace(rootFileExtension) Then
            Throw New ArgumentException(String.Format("{0} cannot be empty.", NameOf(rootFileExtension)), ResourceStrings.GetString(-412212123))
        ElseIf segmentNumber < 0 Then
            Throw New Streams.InvalidImageException(String.Format("{0} cannot be negative.", NameOf(segmentNumber)))
        End If

        Dim extension As String = String.Empty

        ' Matching is exact and case-sensitive, so a root that is not listed returns an empty
        ' string rather than throwing.
        Select Case rootFileExtension
            Case ResourceStrings.GetString(-412212166)
                ' Each pair of roots shares one format. The first passes segmentNumber unchanged
                ' and the second adds one, so segment 5 formats as 5 and 6.
                extension = String.Format(ResourceStrings.GetString(-412212024), segmentNumber)
            Case ResourceStrings.GetString(-412212179)
                extension = String.Format(ResourceStrings.GetString(-412212024), segmentNumber + 1)
            Case ResourceStrings.GetString(-412212204)
                extension = String.Format(ResourceStrings.GetString(-412212034), segmentNumber)
            Case ResourceStrings.GetString(-412212194)
                extension = String.Format(ResourceStrings.GetString(-412212034), segmentNumber + 1)
            Case ResourceStrings.GetString(-412212224)
                extension = String.Format(ResourceStrings.GetString(-412212052), segmentNumber)
            Case ResourceStrings.GetString(-412211979)
                extension = String.Format(ResourceStrings.GetString(-412212052), segmentNumber + 1)
            Case ResourceStrings.GetString(-412211970)
                extension = String.Format(ResourceStrings.GetString(-412212078), segmentNumber)
            Case ResourceStrings.GetString(-412211998)
                extension = String.Format(ResourceStrings.GetString(-412212078), segmentNumber + 1)
            Case ResourceStrings.GetString(-412212010)
                extension = String.Format(ResourceStrings.GetString(-412212096), segmentNumber)
            Case ResourceStrings.GetString(-412212027)
                extension = String.Format(ResourceStrings.GetString(-412212096), segmentNumber + 1)
        End Select

        Return extension
    End Function

    ''' <summary>
    ''' Generates an image file extension, given the segment number of the image.
    ''' </summary>
    ''' <param name="segmentNumber">Segment identifier.</param>
    Private Shared Function GetSMARTFileExtension(segmentNumber As Integer) As String
        ' Segment 100 maps to offset 0. Each letter position is a base-26 digit of the offset.
        Dim offset As Integer = segmentNumber - 100
        Dim initialChar As Char = "s"c
        Dim extension As String

        ' There is no negative check here, so negative numbers also take this branch.
        If segmentNumber <= 99 Then
            extension = String.Format(ResourceStrings.GetString(-412211338), initialChar, segmentNumber)
        ElseIf segmentNumber >= 100 AndAlso segmentNumber < 5508 Then
            ' \ binds tighter than Mod, which binds tighter than +. Segment 100 gives 's','a','a';
            ' 775 gives 's','z','z'; 776 gives 't','a','a'; and 5507 gives 'z','z','z', the last
            ' value before the range ends.
            Dim fc As Char = ToChar(ToInt32(initialChar) + offset \ 676 Mod 26)
            Dim sc As Char = ToChar(97 + offset \ 26 Mod 26)
            Dim tc As Char = ToChar(97 + offset Mod 26)

            extension = String.Format(ResourceStrings.GetString(-412211359), fc, sc, tc)
        Else
            extension = String.Format(ResourceStrings.GetString(-412211376), initialChar, segmentNumber)
        End If

        Return extension
    End Function

    ''' <summary>
    ''' Generates an image file extension, given the segment index of the image.
    ''' </summary>
    ''' <param name="segmentNumber"></param>
    ''' <param name="initialChar"></param>
    Private Shared Function GetEX01FileExtension(segmentNumber As Integer, initialChar As Char) As String
        Dim offset As Integer = segmentNumber - 100
        ' max - 100 spans 23 blocks of 676 for 'E' and 16 blocks for any other initial.
        Dim max As Integer = If(initialChar = "E"c, 15648, 10916)

        ' These are computed on every call but used only for segments of 100 and up.
        Dim secondChar As Char = ToChar(65 + offset \ 26 Mod 26)
        Dim thirdChar As Char = ToChar(65 + offset Mod 26)

        Dim extension As String

        If segmentNumber <= 99 Then  'E35, E99
            extension = String.Format(ResourceStrings.GetString(-412211338), initialChar, segmentNumber)
        ElseIf segmentNumber >= 100 AndAlso segmentNumber < max Then      'EAA99
            ' The first letter advances once every 676 segments: 100 gives 'E','A','A' and 776
            ' gives 'F','A','A'.
            Dim firstChar As Char = ToChar(ToInt32(initialChar) + offset \ 676 Mod 26)
            extension = String.Format(ResourceStrings.GetString(-412211359), firstChar, secondChar, thirdChar)
        Else                                                    ' E[AB{n}
            ' For 'E', segment 15648 gives '[', 'A', 'A' and the number 1.
            Dim fourthChar As Integer = (segmentNumber - (max - 676)) \ 676  '676 = (Z - A + 1)^2

            extension = String.Format(ResourceStrings.GetString(-412211386), "["c, secondChar, thirdChar, fourthChar)
        End If

        Return extension
    End Function


    ''' <summary>
    ''' Get the formatted extension for <paramref name="segmentNumber"/> and <paramref name="initialChar"/>.
    ''' </summary>
    ''' <param name="segmentNumber"></param>
    ''' <param name="initialChar"></param>
    ''' <param name="secondChar"></param>
    Private Shared Function GetEX01FileExtension(segmentNumber As Integer, initialChar As Char, secondChar As Char) As String
        Dim offset As Integer = segmentNumber - 100

        ' 2704 segments past 100 make four blocks of 676, so the shifted letter takes four values
        ' starting from secondChar.
        Dim max As Integer = 2804  'Max value for segmentNumber is Z, so we need to stop when our second extension letter reaches Z. (Z - A + 1)

        Dim thirdChar As Char = initialChar
        Dim fourthChar As Char = ToChar(65 + offset \ 26 Mod 26)
        Dim fifthChar As Char = ToChar(65 + offset Mod 26)

        Dim extension As String

        If segmentNumber <= 99 Then
            extension = String.Format(ResourceStrings.GetString(-412211406), initialChar, secondChar, segmentNumber)
        ElseIf segmentNumber >= 100 AndAlso segmentNumber < max Then
            Dim firstChar As Char = ToChar(ToInt32(secondChar) + offset \ 676 Mod 26)
            ' Output order is the initial letter, the shifted second letter, then two letters.
            ' With 'E','x', segment 100 gives 'E','x','A','A' and 776 gives 'E','y','A','A'.
            extension = String.Format(ResourceStrings.GetString(-412211386), thirdChar, firstChar, fourthChar, fifthChar)
        Else
            ' Segment 2804 gives the initial letter, '{', 'A', 'A' and the number 1.
            Dim sixthChar As Integer = (segmentNumber - (max - 676)) \ 676  '676 = (Z - A + 1)^2
            extension = String.Format(ResourceStrings.GetString(-412211410), thirdChar, "{"c, fourthChar, fifthChar, sixthChar)
        End If

        Return extension
    End Function

End Class
