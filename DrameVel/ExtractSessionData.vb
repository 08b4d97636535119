Imports System.IO
Imports System.Text.RegularExpressions
Imports RENLAVO.Utilities

''' <summary>
''' Output browser session record
''' </summary>
Friend NotInheritable Class ExtractSessionData
  Inherits RecordReader

  Public Sub New(postream As BinaryReader, start As Long, length As Long, target As DictionaryPersistence)

    ' base
    MyBase.New()

    ' set values
    Me._offset2 = start
    Me._size = length
    Me._reader2 = postream
    Me._context = target

  End Sub
  '
  ' output
  Public Overrides Sub Parse()

    ' write item type 
    Me._context.SetKind(Me.GetState())

    ' check source 
    If Me._reader2 Is Nothing Then
      Me._isValid = False
      Exit Sub
    End If

    ' retrieve items and format for the recovery store
    Me.output_recovery_tabsession(Me._reader2, Me._offset2)

  End Sub
  '
  ' data from Internet Explorer recovery stores
  Private Sub output_recovery_tabsession(data As BinaryReader,
                                         start As Long)

    Try
      ' load compound file 
      Dim files As New OLE.CompoundFile(data.BaseStream, start)

      ' get session type 
      Me.SetState(Me.get_session_type(files))

      ' set output type 
      Me._context.SetKind(Me.GetState())
      Select Case Me.GetState()
        Case BrowserArtifactType.DrameVelV4InternetExplorerTabSession,
             BrowserArtifactType.DrameVelV4InternetExplorerRecoveryStore,
             BrowserArtifactType.DrameVelV4InternetExplorerV11RoamingTabSession

          ' load datasource 
          Dim store As New SegmentStream(data.BaseStream, files.StreamOffset, files.PhysicalLength)

          ' dic 
          Dim dic As New Dictionary(Of Integer, Object) From {{0, store.ReadAllBytes()}}

          ' serialize 
          Dim output() As Byte = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(dic)

          ' add values 
          Me._context.StoreBytes(output, Me._offset2)
          Exit Select

        Case Else

          ' exit 
          Me._isValid = False
          Exit Select

      End Select

    Catch
      Me._isValid = False

    End Try

    ' exit 
    Exit Sub

  End Sub
  '
  ' derive session type supported by the format 
  Private Function get_session_type(files As OLE.CompoundFile) As BrowserArtifactType

    ' get
    For Each file As OLE.DirectoryEntry In files.DirectoryEntries

      ' set entry 
      Dim item As OLE.DirectoryEntry = file

      ' skip root 
      If item.Type = OLE.STGType.Root Then
        ' next
        Continue For

      End If

      ' skip storages 
      If item.Type <> OLE.STGType.Storage Then

        ' process streams 
        If item.Type = OLE.STGType.Stream Then

          ' load stream 
          Using stream As IO.Stream = files.GetStream(item)

          End Using

        End If

        ' set
        Select Case item.Name

          Case ChrW(5) & StringResources2.GetString(-1982290241)

            ' gets session list 
            Return Me.get_session_type(files.DirectoryEntries)

          Case ChrW(5) & StringResources2.GetString(-1982290210)

            ' set type name 
            Return BrowserArtifactType.DrameVelV4InternetExplorerV11RoamingTabSession

        End Select

      End If

    Next

    ' notify
    Return BrowserArtifactType.Unknown

  End Function

  Private Function get_session_type(entries As List(Of OLE.DirectoryEntry)) As BrowserArtifactType

    ' loop 
    For Each entry As OLE.DirectoryEntry In entries

      ' check validity 
      Dim item As OLE.DirectoryEntry = entry

      ' check 
      If item.Type = OLE.STGType.Root Then
        ' next 
        Continue For
      End If

      ' load name, continue 
      Dim name As String = item.Name

      ' check system dictionary 
      If name = ChrW(5) & StringResources2.GetString(-1982290241) Then
        ' next 
        Continue For
      End If

      ' set tab session 
      If name = StringResources2.GetString(-1982290191) Then
        ' set 
        Return BrowserArtifactType.DrameVelV4InternetExplorerTabSession
      End If

      ' set tab session
      If name = StringResources2.GetString(-1982290207) Then
        ' set 
        Return BrowserArtifactType.DrameVelV4InternetExplorerTabSession
      End If

      ' tab session 
      If Regex.IsMatch(name, StringResources2.GetString(-1982290402)) Then
        ' set 
        Return BrowserArtifactType.DrameVelV4InternetExplorerTabSession
      End If

      ' set
      If name = StringResources2.GetString(-1982290419) Then
        Return BrowserArtifactType.DrameVelV4InternetExplorerRecoveryStore
      End If

      ' set 
      If name = StringResources2.GetString(-1982290383) Then
        Return BrowserArtifactType.DrameVelV4InternetExplorerRecoveryStore
      End If

      ' set
      If name = StringResources2.GetString(-1982290343) Then
        Return BrowserArtifactType.DrameVelV4InternetExplorerRecoveryStore
      End If

      ' match
      If Regex.IsMatch(name, StringResources2.GetString(-1982290359)) Then
        Return BrowserArtifactType.DrameVelV4InternetExplorerRecoveryStore
      End If

      ' match 
      If Regex.IsMatch(name, StringResources2.GetString(-1982290316)) Then
        Return BrowserArtifactType.DrameVelV4InternetExplorerRecoveryStore
      End If

    Next

    ' set default 
    Return BrowserArtifactType.DrameVelV4InternetExplorerTabSession

  End Function

End Class
