' Wraps the native SecureDongle entry point of smsd.dll in a session object that finds USB
' dongles, opens one, checks its modules, reads its memory and asks it for key values. Every
' operation goes through that one function, passing a command and a fixed set of ByRef slots, and
' stores the returned status in _status. Most failures raise a PipelineException that carries the
' status as its code. The usual order is: Find/FindNext put a device value into FreeSpace,
' WriteValue opens the device with that value, CheckEntry, the Read methods and GetSerial then
' work on _handle, and ResetValue closes it. All reads share the cursor _position, so consecutive
' reads consume consecutive bytes of dongle memory.
Imports System.Text

Friend Class DongleSession
  Implements IDisposable

  ''' <summary> Список кодов блокировок считанных USB устройством </summary>
  Private ReadOnly Kodes As List(Of UInt32)

  ''' <summary>
  ''' Search codes passed to every Find, FindNext and Open call; they are set once in the
  ''' constructor.
  ''' </summary>
  Private _Code0 As UInt16
  Private _Code1 As UInt16
  Private ReadOnly _buffer As Byte()
  Private _Code2 As UInt16
  Private _Code3 As UInt16
  ''' <summary>
  ''' Passed ByRef to every native call, so the value the native side writes here carries over to
  ''' the following commands.
  ''' </summary>
  Private _handle As UInt16
  ''' <summary>
  ''' Holds the device value written by Find/FindNext, used as input to Open, and set to 0 after a
  ''' successful Close; GetValue returns it.
  ''' </summary>
  Private FreeSpace As UInt32
  ''' <summary>
  ''' Slot that ReadUserId fills; GetSerial returns it.
  ''' </summary>
  Private _lp1 As UInt32
  Private _lp2 As UInt32
  Private _pair As VersionPair
  Private KodIt As List(Of VersionPair)
  ''' <summary>
  ''' Scratch slots shared by several commands: Random and Seed write key words into them, and
  ''' ComputeChecksum overwrites _p1, _p3 and _p4 before its call.
  ''' </summary>
  Private _p1 As UInt16
  Private _p2 As UInt16
  Private _p3 As UInt16
  Private _p4 As UInt16

  ''' <summary> Смещение вывода </summary>
  Private _position As UInt16

  ''' <summary>
  ''' Status of the most recent native call, whichever method made it.
  ''' </summary>
  Private _status As ItemKind

  ''' <summary> Флаг - признак того, что ресурсы были освобождены, а сами объекты удалены </summary>
  Private Disposed As Boolean

  ''' <summary>
  ''' Every ByRef argument can be rewritten by the native call, which is how results come back in
  ''' fields and locals.
  ''' </summary>
  Private Declare Function SecureDongle Lib "smsd.dll" (Command As DongleCommand, ByRef result1 As UInt16, ByRef result2 As UInt32, ByRef result3 As UInt32,
                                                       ByRef result4 As UInt16, ByRef result5 As UInt16, ByRef result6 As UInt16, ByRef result7 As UInt16,
                                                       Code As Byte()) As ItemKind

  ''' <summary>
  ''' Конструктор
  ''' </summary>
  ''' <param name="rest">Массив параметров для взаимодействия с USB устройством.</param>
  Public Sub New(ParamArray rest As UInt16())

    ' At least two codes are required; when only two are given, _Code2 and _Code3 stay 0.
    Kodes = New List(Of UInt32)
    _Code0 = rest(0)
    _Code1 = rest(1)

    If rest.Length > 2 Then
      _Code2 = rest(2)
      _Code3 = rest(3)
    End If

  End Sub

  Public Function GetValue() As UInt32
    Return FreeSpace
  End Function

  ''' <summary> Массив кодов блокировок на USB устройстве </summary>
  Public Function GetHandles() As List(Of UInt32)
    Return Kodes
  End Function

  Public Function GetEntries() As List(Of VersionPair)
    Return KodIt
  End Function

  Public Function GetPosition() As UInt16
    Return _position
  End Function

  Public Sub SetPosition(value As UInt16)
    _position = value
  End Sub

  Public Function GetStatus() As ItemKind
    Return _status
  End Function

  Public Function CheckEntry(moduleIndex As UInt16) As Boolean

    Dim result As Boolean
    Dim count As UInt16

    ' The module number goes in the fifth slot, and the answer comes back in count through the
    ' sixth slot.
    _status = SecureDongle(DongleCommand.CheckModule, _handle, _lp1, _lp2, moduleIndex, count, _p3, _p4, _buffer)

    If _status = ItemKind.Success Then
      ' A module counts as present only when the call succeeds and reports exactly 1.
      If count = 1 Then
        result = True
      Else
        result = False
      End If
    Else
      result = False
    End If

    Return result

  End Function

  Public Function CheckEntry(moduleIndex As UInt16, ByRef checksum As UInt16) As Boolean

    Dim result As Boolean

    ' The checksum is asked for only after the module is found present, so a missing module leaves
    ' the caller's checksum unchanged.
    If CheckEntry(moduleIndex) Then
      checksum = ComputeChecksum(moduleIndex)
      result = True
    Else
      result = False
    End If

    Return result

  End Function

  Public Sub ResetValue()

    ' FreeSpace is cleared only when Close succeeds; a failed Close leaves it as it was and throws
    ' nothing.
    _status = SecureDongle(DongleCommand.Close, _handle, FreeSpace, _lp2, _p1, _p2, _p3, _p4, _buffer)

    If _status = ItemKind.Success Then
      FreeSpace = 0UI
    End If

  End Sub

  Public Sub CollectHandles()

    ' The first match is added unconditionally; if Find fails, Kodes stays unchanged.
    _status = SecureDongle(DongleCommand.Find, _handle, FreeSpace, _lp2, _Code0, _Code1, _Code2, _Code3, _buffer)

    If _status = ItemKind.Success Then

      Kodes.Add(FreeSpace)

      ' Makes at most 15 more FindNext calls, so one scan adds at most 16 values.
      For i As Integer = 1 To 15

        _status = SecureDongle(DongleCommand.FindNext, _handle, FreeSpace, _lp2, _Code0, _Code1, _Code2, _Code3, _buffer)

        ' Special ends the search early; any other non-success status only skips that round.
        If _status = ItemKind.Special Then
          Exit For
        End If

        If _status = ItemKind.Success Then
          Kodes.Add(FreeSpace)
        End If

      Next

    End If

  End Sub

  Public Sub CollectHandlesFor(moduleIndex As UInt16)

    _status = SecureDongle(DongleCommand.Find, _handle, FreeSpace, _lp2, _Code0, _Code1, _Code2, _Code3, _buffer)

    If _status = ItemKind.Success Then

      ' Each found device is opened, checked for the module and closed before the next FindNext. A
      ' failed Open throws and ends the whole scan.
      WriteValue(FreeSpace)

      If CheckEntry(moduleIndex) Then
        Kodes.Add(FreeSpace)
      End If

      ResetValue()

      For i As Integer = 1 To 15

        _status = SecureDongle(DongleCommand.FindNext, _handle, FreeSpace, _lp2, _Code0, _Code1, _Code2, _Code3, _buffer)

        If _status = ItemKind.Special Then
          Exit For
        End If

        If _status = ItemKind.Success Then

          WriteValue(FreeSpace)

          If CheckEntry(moduleIndex) Then
            Kodes.Add(FreeSpace)
          End If

          ResetValue()

        End If

      Next

    End If

  End Sub

  Public Sub SetKeyCodes(ByRef code0 As UInt16, ByRef code1 As UInt16, ByRef code2 As UInt16, ByRef code3 As UInt16)

    ' The Random results are written back into the caller's four ByRef variables.
    _status = SecureDongle(DongleCommand.Random, _handle, _lp1, _lp2, code0, code1, code2, code3, _buffer)

    If _status <> ItemKind.Success Then
      Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))
    End If

  End Sub

  Public Function ReadKey64() As UInt64

    _status = SecureDongle(DongleCommand.Random, _handle, _lp1, _lp2, _p1, _p2, _p3, _p4, _buffer)

    Dim result As UInt64

    If _status = ItemKind.Success Then
      ' The four 16-bit words from Random are combined by the utility converter into one 64-bit
      ' value.
      result = RENLAVO.Utilities.BitConverter.ToUint64(_p1, _p2, _p3, _p4)
    Else
      Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))
    End If

    Return result

  End Function

  Public Function ReadKeyForValue(seed As UInt32) As UInt64

    ' The seed goes in the third slot, and the device's answer comes back in _p1.._p4.
    _status = SecureDongle(DongleCommand.Seed, _handle, _lp1, seed, _p1, _p2, _p3, _p4, _buffer)

    Dim result As UInt64

    If _status = ItemKind.Success Then
      result = RENLAVO.Utilities.BitConverter.ToUint64(_p1, _p2, _p3, _p4)
    Else
      Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))
    End If

    Return result

  End Function

  Public Function EnumerateEntries() As List(Of VersionPair)

    KodIt = New List(Of VersionPair)

    ' Only modules 1 to 4 and 16 to 17 are probed, so the list holds at most six pairs.
    For index As UInt16 = 1 To 4
      _pair = New VersionPair
      ' For each present module, Minor receives its checksum and Major its module number.
      If CheckEntry(index, _pair.Minor) Then
        _pair.Major = index
        KodIt.Add(_pair)
      End If
    Next

    For index As UInt16 = 16 To 17
      _pair = New VersionPair
      If CheckEntry(index, _pair.Minor) Then
        _pair.Major = index
        KodIt.Add(_pair)
      End If
    Next

    Return KodIt

  End Function

  Public Sub WriteValue(value As UInt32)

    FreeSpace = value

    ' Opens using the given value in FreeSpace together with the four search codes; the handle
    ' comes back in _handle.
    _status = SecureDongle(DongleCommand.Open, _handle, FreeSpace, _lp2, _Code0, _Code1, _Code2, _Code3, _buffer)

    If _status <> ItemKind.Success Then
      Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))
    End If

  End Sub

  Public Function ReadByte() As Byte

    Dim size As UInt16
    Dim data(0) As Byte

    size = CUShort(data.Length)
    ' Reads the buffer length from _position; the cursor moves only after a successful read, so a
    ' failed read leaves it in place.
    _status = SecureDongle(DongleCommand.Read, _handle, _lp1, _lp2, _position, size, _p3, _p4, data)

    If GetStatus() = ItemKind.Success Then
      _position = CUShort(_position + data.Length)
      Return data(0)
    End If

    Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))

  End Function

  Public Function ReadBytes(count As UInt16) As Byte()

    Dim size As UInt16
    ' The array holds count bytes, and exactly that many are requested.
    Dim data(count - 1) As Byte

    size = CUShort(data.Length)
    _status = SecureDongle(DongleCommand.Read, _handle, _lp1, _lp2, _position, size, _p3, _p4, data)

    If GetStatus() = ItemKind.Success Then
      _position = CUShort(_position + data.Length)
      Return data
    End If

    Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))

  End Function

  Public Function ReadInt16() As Short

    Dim size As UInt16
    Dim data(1) As Byte

    size = CUShort(data.Length)
    _status = SecureDongle(DongleCommand.Read, _handle, _lp1, _lp2, _position, size, _p3, _p4, data)

    If GetStatus() = ItemKind.Success Then
      _position = CUShort(_position + data.Length)
      ' Decodes with System.BitConverter, which uses the platform's byte order.
      Return BitConverter.ToInt16(data, 0)
    End If

    Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))

  End Function

  Public Function ReadInt32() As Integer

    Dim size As UInt16
    Dim data(3) As Byte

    size = CUShort(data.Length)
    _status = SecureDongle(DongleCommand.Read, _handle, _lp1, _lp2, _position, size, _p3, _p4, data)

    If GetStatus() = ItemKind.Success Then
      _position = CUShort(_position + data.Length)
      Return BitConverter.ToInt32(data, 0)
    End If

    Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))

  End Function

  Public Function ReadInt64() As Long

    Dim size As UInt16
    Dim data(7) As Byte

    size = CUShort(data.Length)
    _status = SecureDongle(DongleCommand.Read, _handle, _lp1, _lp2, _position, size, _p3, _p4, data)

    If GetStatus() = ItemKind.Success Then
      _position = CUShort(_position + data.Length)
      Return BitConverter.ToInt64(data, 0)
    End If

    Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))

  End Function

  Public Function ReadString() As String

    Dim result As String
    ' A string is stored as a 2-byte length prefix followed by that many UTF-8 bytes. For example,
    ' prefix 5 at position 10 moves the cursor to 12, and reading the text moves it to 17.
    Dim size As UInt16 = ReadUInt16()

    ' A zero length returns an empty string without a second device read.
    If size = 0 Then
      result = String.Empty
    Else
      Dim data(size - 1) As Byte
      _status = SecureDongle(DongleCommand.Read, _handle, _lp1, _lp2, _position, size, _p3, _p4, data)
      If GetStatus() = ItemKind.Success Then
        ' Advances by the declared length, which is also the length requested from the device.
        _position += size
      Else
        Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))
      End If
      result = Encoding.UTF8.GetString(data)
    End If

    Return result

  End Function

  Public Function ReadUInt16() As UInt16

    Dim size As UInt16
    Dim data(1) As Byte

    size = CUShort(data.Length)
    _status = SecureDongle(DongleCommand.Read, _handle, _lp1, _lp2, _position, size, _p3, _p4, data)

    If GetStatus() = ItemKind.Success Then
      _position = CUShort(_position + data.Length)
      Return BitConverter.ToUInt16(data, 0)
    End If

    Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))

  End Function

  Public Function ReadUInt32() As UInt32

    Dim size As UInt16
    Dim data(3) As Byte

    size = CUShort(data.Length)
    _status = SecureDongle(DongleCommand.Read, _handle, _lp1, _lp2, _position, size, _p3, _p4, data)

    If GetStatus() = ItemKind.Success Then
      _position = CUShort(_position + data.Length)
      Return BitConverter.ToUInt32(data, 0)
    End If

    Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))

  End Function

  Public Function ReadUInt64() As UInt64

    Dim size As UInt16
    Dim data(7) As Byte

    size = CUShort(data.Length)
    _status = SecureDongle(DongleCommand.Read, _handle, _lp1, _lp2, _position, size, _p3, _p4, data)

    If GetStatus() = ItemKind.Success Then
      _position = CUShort(_position + data.Length)
      Return BitConverter.ToUInt64(data, 0)
    End If

    Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))

  End Function

  Public Function GetSerial() As UInt32

    ' ReadUserId returns the serial in the second slot, _lp1.
    _status = SecureDongle(DongleCommand.ReadUserId, _handle, _lp1, _lp2, _p1, _p2, _p3, _p4, _buffer)

    If _status <> ItemKind.Success Then
      Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))
    End If

    Return _lp1

  End Function

  Public Function ComputeChecksum(value As UInt32) As UInt16

    Dim lp1 As UInt32 = 0UI
    ' Fixed arguments for the Calculate command; they overwrite the shared _p fields.
    _p1 = 32
    _p2 = 0
    _p3 = 5
    _p4 = 19
    Dim result As UInt16

    ' The input goes in the third slot, and the 16-bit result comes back through the fifth slot.
    _status = SecureDongle(DongleCommand.Calculate, _handle, lp1, value, _p1, result, _p3, _p4, _buffer)

    If _status <> ItemKind.Success Then
      Throw New PipelineException(String.Format(StringResources2.GetString(-1982258478), _status), CInt(_status))
    End If

    Return result

  End Function

  ''' <summary>
  ''' Вызывает метод освобождения управляемых и неуправляемых ресурсов и удаляет информацию в ссылочных типах объектов
  ''' </summary>
  Public Sub Dispose() Implements IDisposable.Dispose

    ' Suppressing finalization after Dispose2(True) keeps the cleanup from running a second time.
    Dispose2(True)

    GC.SuppressFinalize(Me)

  End Sub

  ''' <summary>
  ''' Метод освобождения управляемых и неуправляемых ресурсов и удаления информации в ссылочных типах объектов
  ''' </summary>
  ''' <param name="disposing">Значение TRUE, если вызов был из диспетчера;
  ''' значение FALSE, если вызов был из метода завершения работы</param>
  Protected Sub Dispose2(disposing As Boolean)

    ' The lists are cleared only on the first call and only when it comes through Dispose; after
    ' that Disposed is True.
    If Not Disposed Then

      If disposing Then

        If Kodes IsNot Nothing Then
          Kodes.Clear()
        End If

        If KodIt IsNot Nothing Then
          KodIt.Clear()
        End If

      End If

    End If

    Disposed = True

  End Sub

End Class
