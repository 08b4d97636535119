Friend NotInheritable Class ObjectRecordExtractor
  Inherits RecordReader
  '
  '
  Dim _types As System.Collections.Generic.List(Of BrowserArtifactType)
  '
  ' set up the reader for the accepted types 
  Public Sub New(postream As Global.System.IO.BinaryReader, start As Long, types As List(Of BrowserArtifactType), source As DictionaryPersistence)
    MyBase.New()

    ' set values 
    Me._offset2 = start
    Me._reader2 = postream
    Me._context = source
    Me._types = types

  End Sub
  '
  ' load and process items, write to blob and byte array 
  Public Overrides Sub Parse()

    ' retrieve and process items 
    Dim xs As Dictionary(Of String, Object) = Me.ReadDictionary()

    ' check 
    If Not Me._isValid OrElse xs Is Nothing Then
      ' false 
      Exit Sub

    End If

    ' load values 
    With New PlistKindDetector(xs)

      ' set type 
      Me._context.SetKind(.GetKind())

      ' check 
      If .GetKind() = BrowserArtifactType.Unknown OrElse Not Me._types.Contains(.GetKind()) Then
        ' exit 
        Me._isValid = False

        ' done 
        Exit Sub

      End If

      ' dump 
      Dim output() As Byte = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(xs)
      Me._context.StoreBytes(output, Me._offset2)

      ' set sucess 
      Me._isValid = True

      ' done 
      Exit Sub

    End With

  End Sub
  '
  ' determind success 
  ' 
  Public Shared Function IsSectorAligned(item As ArtifactDescriptor) As Boolean

    ' set 
    If item.GetTimestamp() Mod 512 > 0 Then
      Return False
    End If

    ' success 
    Return True

  End Function
  '
  ' retrun dictionary of items 
  Private Function ReadDictionary() As Dictionary(Of String, Object)

    ' create reader 
    Dim item As New RecordSearcher(Me._reader2, Me._offset2)

    ' check 
    If Not item.GetIsValid() Then
      ' exit 
      Me._isValid = False

      ' done 
      Return Nothing

    End If

    ' set the items 
    Dim values As Dictionary(Of String, Object)
    Try
      values = New StreamDictionaryReader(item.GetStream(), True)
    Catch
      ' exit 
      Me._isValid = False

      ' done 
      Return Nothing

    End Try

    ' done 
    Return values

  End Function
End Class
