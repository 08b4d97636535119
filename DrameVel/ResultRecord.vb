''' <summary>
''' Holds one record's fields while they are checked. The setters take values as given and perform
''' no checks.
''' </summary>
Friend NotInheritable Class ResultRecord

  Private _offset As Long
  Private _key As String
  Private _label As String
  Private _source As String
  Private _payload As Byte()
  Private _target As String
  Private _signature As Byte()
  ''' <summary>
  ''' The numeric fields are nullable, so a field that was never read stays Nothing instead of
  ''' reading as zero.
  ''' </summary>
  Private _size As Long?
  Private _count As Long?
  Private _position As Long?
  Private _version As Integer?

  Public Function GetOffset() As Long
    Return _offset
  End Function

  Public Sub SetOffset(ByVal value As Long)
    _offset = value
  End Sub

  Public Function GetKey() As String
    Return _key
  End Function

  Public Sub SetKey(ByVal value As String)
    _key = value
  End Sub

  Public Function GetLabel() As String
    Return _label
  End Function

  Public Sub SetLabel(ByVal value As String)
    _label = value
  End Sub

  Public Function GetSource() As String
    Return _source
  End Function

  Public Sub SetSource(ByVal value As String)
    _source = value
  End Sub

  Public Function GetPayload() As Byte()
    Return _payload
  End Function

  Public Sub SetPayload(ByVal value As Byte())
    _payload = value
  End Sub

  Public Function GetTarget() As String
    Return _target
  End Function

  Public Sub SetTarget(ByVal value As String)
    _target = value
  End Sub

  Public Function GetSignature() As Byte()
    Return _signature
  End Function

  Public Sub SetSignature(ByVal value As Byte())
    _signature = value
  End Sub

  Public Function GetSize() As Long?
    Return _size
  End Function

  Public Sub SetSize(ByVal value As Long?)
    _size = value
  End Sub

  Public Function GetCount() As Long?
    Return _count
  End Function

  Public Sub SetCount(ByVal value As Long?)
    _count = value
  End Sub

  Public Function GetPosition() As Long?
    Return _position
  End Function

  Public Sub SetPosition(ByVal value As Long?)
    _position = value
  End Sub

  Public Function GetVersion() As Integer?
    Return _version
  End Function

  Public Sub SetVersion(ByVal value As Integer?)
    _version = value
  End Sub

End Class
