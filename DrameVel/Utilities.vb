Imports RENLAVO.Sources
Imports RENLAVO.Sources.Streams

''' <Summary> Vérification des fichiers image </Summary>
Friend NotInheritable Class ImageFileChecker
    Implements IDisposable

    ' =-=-=-= Variables locales =-=-=-=

    ' Image en cours de lecture
    Private _currentImage As String = String.Empty
    ' Message d'erreur si échec
    Private _errorMessage As String = String.Empty
    ' Image de référence
    Private _imageRef As String = String.Empty
    ' Chaîne complémentaire si échec, empty sinon
    Private _errorHint As String = String.Empty
    ' Flag indiquant une instance disposée
    Private _disposed As Boolean

    ' =-=-=-= Constructeur/destructeur =-=-=-=

    ''' <Summary> Constructeur par défaut avec l'image de référence </Summary>
    ''' <param name='imageRef'> Chemin complet de l'image </param>
    Public Sub New(ByVal imageRef As String)
        Me._imageRef = imageRef
    End Sub

    ''' <Summary> Accesseur en lecture sur l'erreur éventuelle </Summary>
    Public Function ErrorMessage() As String

        Return Me._errorMessage

    End Function

    ''' <Summary> Accesseur en lecture sur le complément éventuel </Summary>
    Public Function ErrorHint() As String

        Return Me._errorHint

    End Function

    ' =-=-=-= Méthodes publiques =-=-=-=

    ''' <Summary> Vérifie si l'image liée est bien formée </Summary>
    ''' <returns> TRUE si l'image est bien formée, FALSE sinon </returns>
    Public Function ScanLinkChain() As Boolean
        Dim linkRecord As RENLAVO.Utilities.DiscUtils.Ex01Stream.LinkRecord = Nothing

        Dim i As UInteger
        Dim nextBase As Long
        Dim buffer As System.IO.BinaryReader
        Dim currTag As Integer
        ' Stays 0 when the extension matches neither value. It only decides the extension used for
        ' the names of later segments.
        Dim imageType As ImageType = CType(0, RENLAVO.Sources.ImageType)

        ' Every call starts again from the reference image. Error texts name the segment that was
        ' being read when the check failed.
        Me._currentImage = Me._imageRef

        ' Détection des éventuelles images liées
        ' NOTE : Les images liées se retrouvent toujours dans le même répertoire que
        '        l'image d'origine.
        Dim imageName As String = System.IO.Path.GetFileNameWithoutExtension(Me._currentImage)
        Dim imageDir As String = System.IO.Path.GetDirectoryName(Me._currentImage)
        Dim imageExt As String = System.IO.Path.GetExtension(Me._currentImage).ToLowerInvariant

        ' Détection du mode par l'extension
        If imageExt = StringResources2.GetString(-1982302501) Then
            imageType = CType(2, RENLAVO.Sources.ImageType)
        ElseIf imageExt = StringResources2.GetString(-1982302505) Then
            imageType = CType(4, RENLAVO.Sources.ImageType)
        End If

        i = 0
        nextBase = 0
        currTag = -1
        buffer = New System.IO.BinaryReader(New System.IO.FileStream(Me._currentImage, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read))

        ' The loop ends once a record has Next = 0 and either the segment tag is 15 or nextBase is
        ' nonzero. With tag 13, nextBase is put back to 0 so the loop goes on in the next segment
        ' file.
        Do
            ' Première lecture du segment
            If nextBase = 0 Then
                Try
                    i = Me.ReadSegmentCount(buffer)
                    ' Each link record takes 64 bytes (4+4+8+8+4+4+16+12+4), so a segment's chain
                    ' starts at its last record and is followed through Next.
                    buffer.BaseStream.Seek(-64, IO.SeekOrigin.End)
                    ' Reset so that the tag of every new segment is checked again.
                    currTag = -1
                Catch ex As Exception
                    Me._errorMessage = ex.Message
                    Me._errorHint = ResourceStrings4.GetResourceText11()
                    Return False
                End Try
                ' Suivre le lien vers le prochain enregistrement
            ElseIf nextBase <> linkRecord.Next Then
                buffer.BaseStream.Seek(CLng(linkRecord.Next), IO.SeekOrigin.Begin)
            End If
            ' This is the start of the record about to be read. A nonzero value also marks that
            ' the segment's first read is done, and it is the base for stepping back.
            nextBase = buffer.BaseStream.Position

            ' Lecture de l'enregistrement
            Try
                linkRecord = Me.ReadLinkRecord(buffer)
            Catch inEx As InvalidImageException
                Me._errorMessage = inEx.Message
                Me._errorHint = ResourceStrings4.GetResourceText11()
                Return False
            Catch ex As Exception
                Me._errorMessage = ex.Message
                Me._errorHint = ResourceStrings4.GetResourceText11()
                Return False
            End Try

            ' Only the first record read in each segment sets the tag, and only 13, 7 and 15 are
            ' accepted. Later records in that segment are checked only against the LinkTag enum.
            If currTag = -1 Then
                currTag = CInt(linkRecord.Tag)
                If Not currTag = 13 AndAlso Not currTag = 7 AndAlso Not currTag = 15 Then
                    Me._errorMessage = String.Format(ResourceStrings4.GetResourceText09(), Me._currentImage)
                    Me._errorHint = ResourceStrings4.GetResourceText11()
                    Return False
                End If
            End If

            ' A record whose tag, record size and data size are all zero is skipped by stepping
            ' back one record, so a read at 4096 moves the next read to 4032. The nextBase >= 64
            ' guard keeps the target from going below zero.
            If linkRecord.Tag = 0 AndAlso linkRecord.RecordSize = 0 AndAlso
               linkRecord.DataSize = 0 AndAlso nextBase >= 64 Then
                linkRecord.Next = CULng(nextBase - 64)
            ElseIf Not [Enum].IsDefined(GetType(RENLAVO.Utilities.DiscUtils.Ex01Stream.LinkTag), CInt(linkRecord.Tag)) Then
                Me._errorMessage = String.Format(ResourceStrings4.GetResourceText09(), Me._currentImage)
                Me._errorHint = ResourceStrings4.GetResourceText11()
                Return False
            End If

            ' Passage au segment suivant
            If linkRecord.Next = 0 Then
                ' Only tag 13 leads to another file. The name keeps the directory and base name
                ' and takes the extension for segment i + 1, so a header giving segment 3 opens
                ' the file for segment 4.
                If currTag = 13 Then
                    buffer.Close()
                    nextBase = 0
                    Me._currentImage = System.IO.Path.Combine(imageDir, imageName +
                                                              ExtensionHelper.GetFileExtension(CInt(i) + 1, imageType))
                    Try
                        buffer = New System.IO.BinaryReader(New System.IO.FileStream(Me._currentImage,
                                                                                     System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read))
                    Catch ex As System.IO.FileNotFoundException
                        Me._errorMessage = ex.Message
                        Me._errorHint = ResourceStrings4.GetResourceText08()
                        Return False
                    Catch ex As Exception
                        Me._errorMessage = ex.Message
                        Me._errorHint = ResourceStrings4.GetResourceText20()
                        Return False
                    End Try
                End If
            End If

        Loop While linkRecord.Next <> 0 OrElse (currTag <> 15 AndAlso nextBase = 0)

        buffer.Dispose()

        ' Tag 7 on the last segment gets its own message. Any tag other than 15 fails the chain.
        If currTag = 7 Then
            Me._errorMessage = String.Format(ResourceStrings4.GetResourceText12(), Me._currentImage)
            Me._errorHint = ResourceStrings4.GetResourceText14()
            Return False
        ElseIf Not currTag = 15 Then
            Me._errorMessage = String.Format(ResourceStrings4.GetResourceText09(), Me._currentImage)
            Me._errorHint = ResourceStrings4.GetResourceText11()
            Return False
        End If

        Return True

    End Function

    ''' <Summary> Vérifie si l'image est sous un format supporté </Summary>
    ''' <returns> TRUE si le format est supporté, FALSE sinon </returns>
    Public Function ValidateHeader() As Boolean

        ' These checks run before any open, so an empty or missing path never reaches FileStream.
        If String.IsNullOrEmpty(Me._imageRef) Then
            Me._errorMessage = String.Format(ResourceStrings4.GetResourceText16(), Me._imageRef)
            Me._errorHint = ResourceStrings4.GetResourceText17()
            Return False
        ElseIf Not System.IO.File.Exists(Me._imageRef) Then
            Me._errorMessage = String.Format(ResourceStrings4.GetResourceText04(), Me._imageRef)
            Me._errorHint = ResourceStrings4.GetResourceText05()
            Return False
        End If

        ' Le format de l'image est-il supporté ?
        Try
            Using imgBuffer As New System.IO.BinaryReader(New System.IO.FileStream(Me._imageRef, System.IO.FileMode.Open,
                                                                                   System.IO.FileAccess.Read, System.IO.FileShare.Read))

                ' This is checked before reading so an empty file gets its own message. A file of
                ' 1 to 7 bytes still makes ReadInt64 throw, and that lands in the general handler
                ' below.
                If imgBuffer.BaseStream.Length = 0 Then
                    Me._errorMessage = ResourceStrings4.GetResourceText18()
                    Me._errorHint = ResourceStrings4.GetResourceText19()
                    ' Returning inside Using still closes the file.
                    Return False
                End If

                Dim fileMagic As Long = imgBuffer.ReadInt64()
                If Not fileMagic = 36321323789997637L AndAlso
                   Not fileMagic = 36321323789993292L Then

                    Me._errorMessage = String.Format(ResourceStrings4.GetResourceText09(), Me._imageRef)
                    Me._errorHint = ResourceStrings4.GetResourceText11()
                    Return False

                End If

            End Using

        Catch ex As Exception
            Me._errorMessage = ex.Message
            Me._errorHint = ResourceStrings4.GetResourceText20()
            Return False
        End Try

        Return True

    End Function

    ''' <Summary> Lit le prochain enregistrement </Summary>
    ''' <param name='currReader'> Permet la lecture de l'image source </param>
    ''' <returns> Enregistrement après lecture </returns>
    Private Function ReadLinkRecord(currReader As System.IO.BinaryReader) As RENLAVO.Utilities.DiscUtils.Ex01Stream.LinkRecord
        ' Fields are set without New, so LinkRecord is a value type and the caller works on its
        ' own copy.
        Dim linkRecord As RENLAVO.Utilities.DiscUtils.Ex01Stream.LinkRecord

        ' These reads must stay in this order, which is the layout of one record. The caller
        ' relies on exactly 64 bytes being consumed.
        linkRecord.Tag = currReader.ReadUInt32()
        linkRecord.Flags = currReader.ReadUInt32()

        ' Bit 2 = Lien invalide
        If (linkRecord.Flags And 2) <> 0 Then
            Throw New Exception(String.Format(ResourceStrings4.GetResourceText07(), Me._currentImage))

        End If

        linkRecord.Next = currReader.ReadUInt64()
        linkRecord.DataSize = currReader.ReadUInt64()
        linkRecord.RecordSize = currReader.ReadUInt32()
        linkRecord.PadSize = currReader.ReadUInt32()

        ' Upper bound 15 gives 16 bytes.
        ReDim linkRecord.MD5Hash(15)
        For j As Integer = 0 To 15
            linkRecord.MD5Hash(j) = currReader.ReadByte()
        Next

        ' Three UInt32 values, 12 bytes in all.
        ReDim linkRecord.ReservedNull(2)
        For j As Integer = 0 To 2
            linkRecord.ReservedNull(j) = currReader.ReadUInt32()
        Next

        linkRecord.Adler32 = currReader.ReadUInt32()
        Return linkRecord

    End Function

    ''' <Summary> Lit l'enregistrement en tête de fichier </Summary>
    ''' <param name='currReader'> Permet la lecture de l'image source </param>
    ''' <returns> Numéro de segment </returns>
    Private Function ReadSegmentCount(currReader As System.IO.BinaryReader) As UInteger
        ' These are the same two signature values as in ValidateHeader, and both places must
        ' accept the same set.
        Dim file_magic As Long = currReader.ReadInt64()

        If Not file_magic = 36321323789997637L AndAlso
           Not file_magic = 36321323789993292L Then

            Throw New Exception(String.Format(ResourceStrings4.GetResourceText09(), Me._currentImage))
        End If

        ' Skips 4 bytes, so the segment number is the UInt32 at offset 12 of the file.
        currReader.ReadBytes(4)
        Return currReader.ReadUInt32()

    End Function

    ' =-=-=-= Méthodes d'implémentation des interfaces =-=-=-=

    ''' <Summary> Libère l'instance </Summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose3(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <Summary> Libère l'instance </Summary>
    Protected Sub Dispose3(ByVal disposing As Boolean)
        Me._disposed = True
    End Sub
End Class

''' <Summary> Horodatages </Summary>
Friend NotInheritable Class StampFormatter

    ''' <Summary> Date courante mise en forme </Summary>
    Friend Shared Function FormatDateStamp(useTU As Boolean) As String

        ' useTU picks a different prefix text. Both branches fill year, month and day in that
        ' order.
        If useTU Then
            Return String.Format(StringResources2.GetString(-1982291234), StringResources2.GetString(-1982291204),
                                 System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day)
        Else
            Return String.Format(StringResources2.GetString(-1982291234), StringResources3.GetPrimaryText(),
                                 System.DateTime.Now.Year, System.DateTime.Now.Month, System.DateTime.Now.Day)
        End If

    End Function

    ''' <Summary> Heure courante mise en forme </Summary>
    Friend Shared Function FormatTimeStamp(useTU As Boolean) As String

        ' Only the useTU form passes milliseconds after the seconds. The other format gets hour,
        ' minute and second.
        If useTU Then
            Return String.Format(StringResources2.GetString(-1982291220), StringResources2.GetString(-1982291455),
                     System.DateTime.Now.Hour, System.DateTime.Now.Minute, System.DateTime.Now.Second,
                     System.DateTime.Now.Millisecond)
        Else
            Return String.Format(StringResources2.GetString(-1982291407), StringResources3.GetSecondaryText(),
                     System.DateTime.Now.Hour, System.DateTime.Now.Minute, System.DateTime.Now.Second)
        End If

    End Function

End Class

''' <Summary> Lecture d'une section de dictionnaire </Summary>
Friend NotInheritable Class DictionarySectionReader
    Inherits RecordValidatorBase

    ' Groupe de validation des enregistrements
    Private _recordGroup As RecordGroup

    ' =-=-=-= Methodes d'interface =-=-=-=

    ''' <Summary> Constructeur par défaut </Summary>
    ''' <param name='imageBuffer'> Permet la lecture de l'image source </param>
    ''' <param name='nextBase'> Emplacement du premier Header </param>
    ''' <param name='next'> Taille de la zone </param>
    ''' <param name='imageOwner'> Destination des données lues </param>
    Public Sub New(ByVal imageBuffer As IO.BinaryReader,
                   ByVal nextBase As Int64, ByVal [next] As Int64, ByVal imageOwner As DictionaryPersistence)

        _offset2 = nextBase
        _size = [next]

        _reader2 = imageBuffer
        _context = imageOwner
        ' A new list for each instance, so names never carry over between sections.
        _values = New List(Of String)

    End Sub

    ''' <Summary> Charge toutes les données de la section </Summary>
    Public Overrides Sub Parse()

        ' SetKind runs first. InitializeGroup must run before LoadData, which reads the section
        ' against _recordGroup.
        Me._context.SetKind(Me.GetState())

        Me.InitializeGroup()
        Me.LoadData()

    End Sub

    ' =-=-=-= Méthodes privées =-=-=-=

    ''' <Summary> Initialiser le groupement de valeurs nécessaires avant le traitement </Summary>
    Private Sub InitializeGroup()

        ' Liste de validation
        Me._recordGroup = New RecordGroup(ToString())
        Me._recordGroup.AddItem(New RecordSchemaV3())

    End Sub

    ''' <Summary> Charge les données </Summary>
    Private Sub LoadData()

        Dim scanner As OffsetScanner
        Dim section As SectionReader2

        Dim data As Dictionary(Of Integer, Object)
        Dim nextOffset As Int64
        Dim parser As TableParser

        scanner = New OffsetScanner(_reader2, _offset2, 2)

        Dim sectionOffset As Int64 = scanner.FindLastOffset(1)

        section = New SectionReader2(_reader2, sectionOffset)
        section.ReadSection(Me._recordGroup)

        ' Etape suivante si la section est lisible
        If Not section.GetIsValid() Then

            ' On conserve l'erreur dans les logs de session
            ErrorReporter2.CheckSection(section)

            ' An unreadable section stores nothing: _isValid is cleared and loading stops.
            Me._isValid = False
            Return

        End If

        ' Names are collected only when the section reports more data, and they end up under key
        ' 1.
        If section.HasMoreData() Then

            Me.AppendFormattedMessage(section, Me._values)

        End If

        parser = New TableParser(Me._reader2, section)
        parser.Parse()

        ' Retourner tous ces éléments en une fois
        data = New Dictionary(Of Integer, Object)

        Dim hashList As Byte()
        Dim contentType As Integer = section.GetSelectedColumn().GetTableKind()
        ' Only table kind 1 fills the dictionary. Any other kind leaves it empty, so the sort-key
        ' check below fails and is reported.
        Select Case contentType
            Case 1
                data = Me.ReadDiskRecord(parser)
        End Select

        ' The selected column's sort key must be among the keys read. A field loop that stopped
        ' early can leave it out.
        If data Is Nothing OrElse Not data.ContainsKey(section.GetSelectedColumn().GetSortKey()) Then
            ErrorReporter2.ReportError(Of ErrorKind)(data, section.GetSelectedColumn().GetSortKey())

            Me._isValid = False
            Return
        End If

        ' Ajout des noms collectés au résultat
        If Me._values.Count > 0 Then
            ' ReadDiskRecord uses keys 2 to 9 and never key 1, so this Add cannot hit a duplicate
            ' key.
            data.Add(1, Me.JoinNames(Me._values))
        End If

        ' Dernière lecture utilisable
        nextOffset = section.GetCheckpoint()

        ' A negative checkpoint means none was recorded, so the section start is used as the
        ' offset instead.
        If nextOffset < 0 Then

            ' Dernière adresse est le début de la section
            nextOffset = section.GetStartOffset()

        End If

        hashList = RENLAVO.Utilities.Serialization.DictionarySerializer.Serialize(data)

        Me._context.StoreBytes(hashList, nextOffset)

    End Sub

    ''' <Summary> Lit les champs de l'enregistrement disque </Summary>
    ''' <param name='parser'> Table lue </param>
    ''' <returns> Valeurs par clé </returns>
    Private Function ReadDiskRecord(ByVal parser As TableParser) As Dictionary(Of Integer, Object)
        Dim data As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)

        ' Key 2 is for the header length, and fields 0 to 6 go to keys 3 to 9.
        Me.AddLongFieldIfAboveMinimum(data, 2, parser.GetHeader().GetHeaderLength())

        ' The first field that fails validation ends the loop, and keys already added stay. Fields
        ' past index 6 are ignored.
        For index As Integer = 0 To parser.GetRecords().Count - 1
            Dim field As FieldValue = parser.GetRecords()(index)
            Select Case index
                Case 0
                    If Not Me.ValidateStringOrBlob(data, StringResources2.GetString(-1982323327), 3, field) Then Exit For
                Case 1
                    If Not Me.ValidateNonNegative(data, StringResources2.GetString(-1982323278), 4, field) Then Exit For
                Case 2
                    If Not Me.ValidateNonNegative(data, StringResources2.GetString(-1982323293), 5, field) Then Exit For
                Case 3
                    If Not Me.ValidateStringOrBlob(data, StringResources2.GetString(-1982323234), 6, field) Then Exit For
                Case 4
                    If Not Me.ValidateNonNegative(data, StringResources2.GetString(-1982323254), 7, field) Then Exit For
                Case 5
                    If Not Me.ValidateStringOrBlob(data, StringResources2.GetString(-1982323208), 8, field) Then Exit For
                Case 6
                    If Not Me.ValidateTimestampField(data, StringResources2.GetString(-1982323209), 9, field) Then Exit For
            End Select
        Next

        Return data

    End Function

End Class

''' <Summary> Chaînes localisées de l'interface </Summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),
 System.Diagnostics.DebuggerNonUserCodeAttribute()>
Friend NotInheritable Class UiStrings

    Private Shared _resourceManager As System.Resources.ResourceManager

    Private Shared _culture As System.Globalization.CultureInfo

    ''' <Summary> Retourne l'instance ResourceManager mise en cache utilisée par cette classe </Summary>
    Friend Shared Function GetResourceManager() As Global.System.Resources.ResourceManager
        ' Created on first use and kept for all later calls.
        If Object.ReferenceEquals(_resourceManager, Nothing) Then
            _resourceManager = New Global.System.Resources.ResourceManager(StringResources2.GetString(-1982272065), GetType(UiStrings).Assembly)
        End If
        Return _resourceManager
    End Function

    ''' <Summary> Culture utilisée pour les recherches de ressources </Summary>
    Friend Shared Function GetCulture() As Global.System.Globalization.CultureInfo
        ' This stays Nothing until SetCulture is called. ResourceManager.GetString then falls back
        ' to the current UI culture.
        Return _culture
    End Function

    Friend Shared Sub SetCulture(ByVal a As Global.System.Globalization.CultureInfo)
        _culture = a
    End Sub

    Friend Shared Function ResourceString01() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272088), _culture)
    End Function

    Friend Shared Function ResourceString02() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272094), _culture)
    End Function

    Friend Shared Function ResourceString03() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272033), _culture)
    End Function

    Friend Shared Function ResourceString04() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272052), _culture)
    End Function

    Friend Shared Function ResourceString05() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272007), _culture)
    End Function

    Friend Shared Function ResourceString06() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272011), _culture)
    End Function

    Friend Shared Function ResourceString07() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272030), _culture)
    End Function

    Friend Shared Function ResourceString08() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272237), _culture)
    End Function

    Friend Shared Function ResourceString09() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272242), _culture)
    End Function

    Friend Shared Function ResourceString10() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272196), _culture)
    End Function

    Friend Shared Function ResourceString11() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272211), _culture)
    End Function

    Friend Shared Function ResourceString12() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272168), _culture)
    End Function

    Friend Shared Function ResourceString13() As String
        Return GetResourceManager().GetString(StringResources2.GetString(-1982272170), _culture)
    End Function

End Class
