' Splits one text into several parts matched by regex patterns from StringResources2 and exposes
' them through getters, with GetIsValid reporting whether parsing succeeded. The constructor runs
' Parse once. Parse requires an Int32 from ParseNumber and at least one non-empty value among the
' primary, secondary and tertiary matches, and only then fills the long number and the extra flag.
' ParseSecondaryValue must run before ParseHasExtra, because it records the match position that
' ParseHasExtra uses.
Imports System.Text.RegularExpressions

Friend NotInheritable Class LinkSpecifier

    Private _primaryValue As String
    Private _rawText As String
    Private _tertiaryValue As String
    Private _number As Integer?
    Private _longNumber As Long?
    Private _secondaryValue As String
    ''' <summary>
    ''' Start of the secondary match in _rawText; it stays 0 when there is no match.
    ''' </summary>
    Private _secondaryIndex As Integer
    Private _hasExtra As Boolean
    ''' <summary>
    ''' Set only in the constructor, so an instance's validity cannot change afterwards.
    ''' </summary>
    Private ReadOnly _isValid As Boolean

    Public Sub New(text As String)
        ' Null, empty or whitespace input leaves every other field at Nothing or zero.
        If String.IsNullOrWhiteSpace(text) Then
            _isValid = False
            Return
        End If
        _isValid = Parse(text)
    End Sub

    Public Function GetPrimaryValue() As String
        Return _primaryValue
    End Function

    Public Function GetRawText() As String
        Return _rawText
    End Function

    Public Function GetTertiaryValue() As String
        Return _tertiaryValue
    End Function

    Public Function GetNumber() As Integer?
        Return _number
    End Function

    Public Function GetLongNumber() As Long?
        Return _longNumber
    End Function

    Public Function GetSecondaryValue() As String
        Return _secondaryValue
    End Function

    Public Function GetIsValid() As Boolean
        Return _isValid
    End Function

    Public Function GetHasExtra() As Boolean
        Return _hasExtra
    End Function

    Private Function Parse(text As String) As Boolean
        ' Any exception yields False, and fields already assigned keep their values.
        Try
            _rawText = text
            _number = ParseNumber()
            If Not _number.HasValue Then
                Return False
            End If
            _primaryValue = ParsePrimaryValue()
            _secondaryValue = ParseSecondaryValue()
            _tertiaryValue = ParseTertiaryValue()
            ' A text whose number matches but whose three value patterns all fail is rejected
            ' here, before the long number and extra flag are parsed.
            If String.IsNullOrEmpty(_primaryValue) AndAlso String.IsNullOrEmpty(_secondaryValue) AndAlso String.IsNullOrEmpty(_tertiaryValue) Then
                Return False
            End If
            _longNumber = ParseLongNumber()
            _hasExtra = ParseHasExtra()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function ParseHasExtra() As Boolean
        Dim result As Boolean
        ' When the secondary match starts after position 0, only the text before it is tested, so
        ' a match at or after the secondary part does not count.
        If _secondaryIndex > 0 Then
            result = Regex.IsMatch(_rawText.Substring(0, _secondaryIndex), StringResources2.GetString(-1982303983))
        Else
            result = Regex.IsMatch(_rawText, StringResources2.GetString(-1982303983))
        End If
        Return result
    End Function

    Private Function ParseLongNumber() As Long?
        Dim match As Match = Regex.Match(_rawText, StringResources2.GetString(-1982303989))
        If match.Success Then
            Dim value As Long
            If Long.TryParse(match.Value, value) Then
                Return value
            End If
        End If
        Return Nothing
    End Function

    Private Function ParsePrimaryValue() As String
        Dim match As Match = Regex.Match(_rawText, StringResources2.GetString(-1982303939))
        If Not match.Success Then
            Return Nothing
        End If
        Return match.Value
    End Function

    Private Function ParseTertiaryValue() As String
        Dim match As Match = Regex.Match(_rawText, StringResources2.GetString(-1982303905))
        If Not match.Success Then
            Return Nothing
        End If
        ' The match is percent-decoded before it is stored.
        Return Uri.UnescapeDataString(match.Value)
    End Function

    Private Function ParseNumber() As Integer?
        Dim match As Match = Regex.Match(_rawText, StringResources2.GetString(-1982303875))
        If match.Success Then
            Dim value As Integer
            ' TryParse fails for text outside the Int32 range, such as 3000000000, so Nothing is
            ' returned and Parse fails.
            If Integer.TryParse(match.Value, value) Then
                Return value
            End If
        End If
        Return Nothing
    End Function

    Private Function ParseSecondaryValue() As String
        Dim result As String
        Dim match As Match = Regex.Match(_rawText, StringResources2.GetString(-1982300514))
        If match.Success Then
            _secondaryIndex = match.Index
            result = match.Value
        Else
            result = Nothing
        End If
        Return result
    End Function

End Class
