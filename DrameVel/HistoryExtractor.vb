Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Serilog

''' <summary>A browser history file import process.</summary>
Friend NotInheritable Class HistoryExtractor
	Inherits EventSourceBase
	Implements IDisposable

	''' <summary>Size in bytes of a read chunk and a buffer zone.</summary>
	Private ChunkSize As Long

	''' <summary>Background worker that processes files.</summary>
	Private ReadOnly BgrProcessing As BackgroundWorker

	''' <summary>Cancel background worker flag.</summary>
	Private CancelProcessing As Boolean

	''' <summary>The artifact that is currently processing.</summary>
	Private Artifact As ArtifactDescriptor

	''' <summary>Database of the found artifacts.</summary>
	Private ArtfDb As ManagedDatabaseReader

	''' <summary>Process entity.</summary>
	Private Prcs As JobContext

	''' <summary>Processing mode.</summary>
	Private PrcsMode As BuildMode

	''' <summary>Manual Reset Event for controlling Pause/Resume.</summary>
	Private ReadOnly ResetEvent As New ManualResetEvent(True)

	''' <summary>Contains regular expressions for searching and parsing artifacts.</summary>
	Private EngineRes As DistinctEntryList

	''' <summary>A text encoder for converting byte chunks to character strings.</summary>
	Private ReadOnly Enc As Text.Encoding = Text.Encoding.GetEncoding(StringResources2.GetString(-1982291363))

	''' <summary>Determines whether the current object is disposed.</summary>
	Private IsDisposed As Boolean

	''' <summary>Initializes a new instance of the HistoryExtractor class.</summary>
	''' <param name="fin">The event is called when background processing reports a result.</param>
	''' <param name="bed">The event is called when background processing reports a progress.</param>
	Public Sub New(fin As EventSourceBase.MessageHandler, bed As EventSourceBase.StateChangedHandler)

		MessageReceived = fin
		StateChanged = bed

		BgrProcessing = New BackgroundWorker With {
			.WorkerReportsProgress = True,
			.WorkerSupportsCancellation = True
		}

		AddHandler BgrProcessing.DoWork, AddressOf DoWork
		AddHandler BgrProcessing.ProgressChanged, AddressOf ProgressChanged
		AddHandler BgrProcessing.RunWorkerCompleted, AddressOf RunWorkerCompleted

	End Sub

	''' <summary>Gets chunk size in bytes.</summary>
	Public Function GetBlockSize() As Long

		Return ChunkSize

	End Function

	''' <summary>Sets chunk size in bytes.</summary>
	Public Sub SetBlockSize(value As Long)

		ChunkSize = value

	End Sub

	''' <summary>Gets processing mode.</summary>
	Public Function GetLogLevel() As BuildMode

		Return PrcsMode

	End Function

	''' <summary>Sets processing mode.</summary>
	Public Sub SetLogLevel(mode As BuildMode)

		PrcsMode = mode

	End Sub

	''' <summary>Sets ManualResetEvent state to Signaled.</summary>
	Public Sub ResumeWork()

		ResetEvent.Set()

	End Sub

	''' <summary>Stops processing in the background task.</summary>
	Public Sub RequestStop()

		CancelProcessing = True

	End Sub

	''' <summary>Cancels the background worker and sets ManualResetEvent state to Signaled.</summary>
	Public Sub CancelWork()

		If (BgrProcessing.IsBusy) Then

			If (BgrProcessing.WorkerSupportsCancellation) Then

				BgrProcessing.CancelAsync()
				' Set comes after CancelAsync so that a paused worker wakes up, finds
				' CancellationPending already true and stops. Done the other way round, the worker
				' could wake and keep going before the cancel is seen.
				ResetEvent.Set()

			End If

		End If

	End Sub

	''' <summary>Sets ManualResetEvent state to Nonsignaled.</summary>
	Public Sub PauseWork()

		' The worker stops at its next wait, which comes between chunks, between records or
		' between phases, not inside a chunk.
		ResetEvent.Reset()

	End Sub

	''' <summary>Sets ManualResetEvent state to Nonsignaled.</summary>
	Public Sub SuspendWork()

		ResetEvent.Reset()

	End Sub

	''' <summary>Run specified file processing.</summary>
	''' <param name="prcs">The file processing entity.</param>
	Public Sub StartExtraction(prcs As JobContext)

		Me.Prcs = prcs
		' The counters start at zero because the search adds its hits onto RetryCount.
		Me.Prcs.SetRetryCount(0)
		Me.Prcs.SetMaxRetries(0)
		Me.Prcs.SetErrorMessage(String.Empty)

		If (Not BgrProcessing.IsBusy) Then
			BgrProcessing.RunWorkerAsync()
		End If

	End Sub

	''' <summary>Runs when a background worker thread is completed.</summary>
	Private Sub RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)

		Dim wres As Boolean = True

		If (e.Cancelled) Then

			ReportResult(BgrProcessing, FileKind.Abort, ResourceStrings12.LocalizedString004())

		ElseIf ((e.Error IsNot Nothing)) Then

			' Artifact is the last record RecordReading read. It is Nothing if the failure came
			' during the search, and a kind of zero is skipped.
			If (Artifact IsNot Nothing AndAlso Artifact.GetArtifactKind() <> 0) Then
				Prcs.AppendSummaryLine(Artifact)
			End If

			Dim msg As String

			' The type comparison is exact, so SQLite error text is used only for SQLiteException
			' itself. Any other exception, including a subclass, reports its Message.
			If (e.Error.[GetType]() Is GetType(SQLiteException)) Then
				msg = SQLiteErrorMessages.ErrorCodeText(CType(e.Error, SQLiteException).ErrorCode)
			Else
				msg = e.Error.Message
			End If

			Prcs.AppendLogLine(msg)

			If (e.Error.InnerException IsNot Nothing) Then

				Prcs.AppendLogLine(e.Error.InnerException.Message)

			End If

			Prcs.AppendMessage(e.Error.StackTrace)

			ReportResult(BgrProcessing, FileKind.Error, msg)

		Else

			Dim r As Boolean = CBool(e.Result)

			If (r) Then

				If (r = wres) Then

					ReportResult(BgrProcessing, FileKind.Success, String.Format(ResourceStrings12.LocalizedString074(), Prcs.GetDuration(), Prcs.GetMaxRetries()))

					' The data file of found hits is deleted only after a successful run. A failed
					' delete is logged and does not change the reported result.
					If (IO.File.Exists(Prcs.GetDataFilePath())) Then
						Try
							IO.File.Delete(Prcs.GetDataFilePath())
						Catch ex As Exception
							Prcs.AppendLogLine(ex.Message)
						End Try
					End If

				End If

			Else

				ReportResult(BgrProcessing, FileKind.Failed, ResourceStrings12.LocalizedString005())

			End If

		End If

	End Sub

	''' <summary>Runs when a background worker thread is being processing.</summary>
	Private Sub DoWork(sender As Object, e As DoWorkEventArgs)

		Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)

		' On a cancel, Processing returns True, but e.Cancel overrides that. RunWorkerCompleted
		' then checks e.Cancelled before it reads e.Result.
		e.Result = Processing(worker)

		If (worker.CancellationPending) Then
			e.Cancel = True
		End If

	End Sub

	''' <summary>Runs when a background worker thread reports a progress.</summary>
	Private Sub ProgressChanged(sender As Object, e As ProgressChangedEventArgs)

		If (e.UserState IsNot Nothing) Then

			' The match is on the exact runtime type, so a subclass of SegmentInfo or ParseState,
			' or a null UserState, is ignored.
			Select Case e.UserState.[GetType]()

				Case GetType(SegmentInfo)
					Dim rsp As SegmentInfo = CType(e.UserState, SegmentInfo)
					StateChanged.Invoke(rsp.GetIsEnabled(), e.ProgressPercentage, rsp.GetOffset(), rsp.GetLength())
					Return

				Case GetType(ParseState)
					Dim rsp As ParseState = CType(e.UserState, ParseState)
					MessageReceived.Invoke(rsp.GetContext(), rsp.GetLabel())
					Return

			End Select

		End If

	End Sub

	''' <summary>
	''' Reads every found artifact from the artifact database and runs the artifact parser that matches its type.
	''' </summary>
	Private Sub RecordReading(bwr As BackgroundWorker, rdr As IO.BinaryReader)

		' No hits were stored, so the database is released and no parser state is built.
		If (ArtfDb.GetCurrentIndex() = 0) Then

			ArtfDb.Close()
			ArtfDb.Dispose()

			Return

		End If

		Dim wkst As New DictionaryPersistence(Prcs, rdr)

		Try

			Dim totlUnits As Integer = ArtfDb.ReadCount()
			Dim wkldr As RecordReader = Nothing
			Dim prcsCount As Integer = 0
			For currUnit As Integer = 0 To totlUnits - 1
				' A paused worker blocks here between records. One that is already inside a parser
				' finishes that record first.
				ResetEvent.WaitOne()
				If (bwr.CancellationPending) Then

					' On a cancel, RetryCount becomes the number of stored hits and MaxRetries the
					' number parsed so far.
					Prcs.SetRetryCount(ArtfDb.GetCurrentIndex())
					Prcs.SetMaxRetries(prcsCount)

					Return

				Else

					Artifact = ArtfDb.ReadRecord()

					Dim sourUnit As BrowserArtifactType = Artifact.GetArtifactKind()
					Dim seekPos As Long = Artifact.GetTimestamp()
					Dim version As Integer = Artifact.GetVersion()
					Dim dataOffset As Long = ArtfDb.ReadOffset()

					Select Case sourUnit

						Case BrowserArtifactType.DrameVelV4AppleSafariCacheSchemaV1, BrowserArtifactType.DrameVelV4AppleSafariCacheSchemaV4
							Throw New NotImplementedException

						Case BrowserArtifactType.DrameVelV4AppleSafariCookieXmlPlist
							wkldr = New CacheRecordReader(rdr, seekPos, dataOffset, version, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4AppleSafariDownloadsXmlPlist
							wkldr = New XmlCountValidator(rdr, seekPos, dataOffset, version, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4AppleSafariGenericBinaryPlist
							Dim page As List(Of BrowserArtifactType) = HistoryArtifactFilter.FilterHistoryArtifacts(Prcs.GetResultEntries())
							wkldr = New ObjectRecordExtractor(rdr, seekPos, page, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4AppleSafariHistoryXmlPlist
							wkldr = New XmlPayloadReader(rdr, seekPos, dataOffset, version, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4AppleSafariV8HistoryItems
							wkldr = New ExtendedLogTask(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4AppleSafariV8HistoryVisits
							wkldr = New DictionaryRecordExtractor(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4AppleSafariiOSBrowserStateTabs
							wkldr = New PageIndexBuilder(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4AppleSafariCloudTabs
							wkldr = New MetadataWriter(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4AppleSafariCloudTabDevices
							wkldr = New RecordWriter(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4AppleSafariTabsBookmarks
							wkldr = New DictionaryRecordWriter(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4ChromiumBasedCookies
							wkldr = New DictionaryExporter(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4ChromiumBasedDownloads
							wkldr = New MetadataSectionBuilder(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4ChromiumBasedHistory
							wkldr = New BinaryTableReader(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4ChromiumBasedKeywordSearchTerms
							wkldr = New SimpleRecordParser(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4ChromiumBasedLoginData
							wkldr = New ChromiumLoginDataParser(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4ChromiumBasedV2Cache
							wkldr = New DictionaryPayloadWriter(rdr, seekPos, dataOffset, version, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4ChromiumBasedWebData
							wkldr = New VersionedRecordParser(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4ChromiumBasedShortcuts
							wkldr = New ResourceSectionWriter(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)
						Case BrowserArtifactType.DrameVelV4ChromiumBasedLoginStats
							wkldr = New ArchiveEntryProcessor(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4ChromiumBasedSimpleCache
							wkldr = New RecordSerializer(rdr, seekPos, dataOffset, version, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4ChromiumBasedMediaHistoryPlayback
							wkldr = New SectionWriter(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4ChromiumBasedMediaHistoryPlaybackSession
							wkldr = New TableSerializer(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4ChromiumBasedQuotaManager
							wkldr = New LogWriter2(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4ChromiumBasedAndroidOfflinePages
							wkldr = New DictionaryBlockWriter(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4InternetExplorerRecoveryStore
							wkldr = New ExtractSessionData(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4InternetExplorerTravelLog
							wkldr = New MetadataExportJob(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4InternetExplorerV5Url, BrowserArtifactType.DrameVelV4InternetExplorerV5Redr, BrowserArtifactType.DrameVelV4InternetExplorerV5Leak
							wkldr = New SectionReader(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4InternetExplorerXboxLru, BrowserArtifactType.DrameVelV4InternetExplorerXboxRder, BrowserArtifactType.DrameVelV4InternetExplorerXboxKael
							wkldr = New SectionExtractor2(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedCookies
							wkldr = New RecordSetLoader(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedV1Cache
							wkldr = New EntrySerializeTask(rdr, seekPos, dataOffset, version, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedV2Cache
							wkldr = New EntryExporter(rdr, seekPos, dataOffset, version, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedV3FormHistory
							wkldr = New MetadataBlockWriter(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedV3History
							wkldr = New VersionedRecordReader2(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedSignOns
							wkldr = New SectionWriter2(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4ESEDatabaseBasedAppCache
							wkldr = New EntryPacketBuilder(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4ESEDatabaseBasedAppCacheEntry
							wkldr = New FixedFieldRecordExtractor(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4ESEDatabaseBasedContainer
							wkldr = New CachedMetadataWriter(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4ESEDatabaseBasedDependencyEntry
							wkldr = New MetadataWriterTask(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4ESEDatabaseBasedLeakFiles
							wkldr = New ShellPropertyTask(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedBookmarks
							wkldr = New TableExporter(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedPermissionsPerms
							wkldr = New MetadataReader(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedAndroidBookmarks
							wkldr = New LegacyMetadataReader(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedAndroidHistory
							wkldr = New VersionedRecordReader(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedAndroidSearchHistory
							wkldr = New BinaryLogTask(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedAndroidBrowserDbTabs
							wkldr = New LegacyRecordReader(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4OperaPrestoV10SearchFieldHistory
							wkldr = New EntryProcessor(rdr, seekPos, dataOffset, version, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4OperaPrestoV9TypedHistory
							wkldr = New DictionaryRecord(rdr, seekPos, dataOffset, version, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4TorchAcceleratedDownloads
							wkldr = New RecordExtractor(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4YandexAutofillData
							wkldr = New RecordDictionaryWriter(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4YandexYaCreditCard
							wkldr = New MetadataBlockLoader(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4AppleWebKitBasedCache
							wkldr = New DictionaryExporter2(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4BraveRewards
							wkldr = New DictionarySectionReader(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4BraveiOSHistory
							wkldr = New HistoryRecordReader(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4ChromiumBasedQuotaManagerBuckets
							wkldr = New TwoFormatRecordExtractor(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MicrosoftEdgeReadingList
							wkldr = New SerializedRecordProcessor(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MicrosoftEdgeTopSites
							wkldr = New DictionaryLoader(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MicrosoftEdgeFavorite
							wkldr = New DictionaryLoader2(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MicrosoftEdgeCookieEntry
							wkldr = New SectionExtractor(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumCollections
							wkldr = New MetadataExtractor(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MicrosoftEdgeChromiumNavigationHistory
							wkldr = New DictionarySection(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedPrivateBrowsingV2CacheUrl
							wkldr = New RecordExtractor2(rdr, seekPos, dataOffset, version, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasedMobileLoginsL
							wkldr = New LoginRecordProcessor(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaBasediOSHistory
							wkldr = New TopSitesRecordReader(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4MozillaFirefoxiOSHistory
							wkldr = New MetadataWriterOperation(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.TellezaExv4MozillaBasediOSBookmarks
							wkldr = New MetadataRecordWriter(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4OperaBasediOSHistory
							wkldr = New ShellSummaryTask(rdr, seekPos, dataOffset, wkst)
							wkldr.SetState(sourUnit)

						Case BrowserArtifactType.DrameVelV4UrlZone
							wkldr = New MftRecordScanTask(rdr, seekPos, wkst)
							wkldr.SetState(sourUnit)

						' An unknown artifact kind is thrown outside the per-record Try. It ends
						' the whole parse phase and is reported through e.Error in
						' RunWorkerCompleted.
						Case Else
							Throw New ApplicationException(String.Format(StringResources2.GetString(-1982291380), sourUnit))
					End Select

					' A parser failure is logged and reported for this artifact only, and the loop
					' moves on to the next record.
					Try

						If wkldr IsNot Nothing Then
							wkldr.Parse()
							If (wkldr.HasValidState()) Then
								' Only readers that end in a valid state count as parsed. This
								' count is reported as MaxRetries.
								prcsCount += 1
							End If
						End If
					Catch ex As Exception
						Log.ForContext(StringResources2.GetString(-1982326707), Prcs, True).Error(ex, StringResources2.GetString(-1982291068), Artifact)
						ReportResult(bwr, FileKind.ParseError, String.Format(StringResources2.GetString(-1982290999), ex.Message, Artifact.GetArtifactKind(), Artifact.GetTimestamp()))
						Prcs.AppendLogLine(ex.Message)
						Prcs.AppendLogLine(Prcs.GetSourceFileName())
						Prcs.AppendSummaryLine(Artifact)
						Prcs.AppendMessage(ex.StackTrace)
					End Try

					If (PrcsMode = BuildMode.Debug) Then
						' Every Case either assigns wkldr or throws, so wkldr here is the reader
						' for the current record.
						Prcs.WriteReportFile(String.Format(StringResources2.GetString(-1982290962), currUnit, seekPos, CLng(sourUnit), wkldr.HasValidState()) + Environment.NewLine)
					End If

					' Progress is sent on record 0 and then on every 21st record. The multiply is
					' done in Long so that currUnit * 100 cannot overflow an Integer. For example,
					' record 420 of 1,000 reports 42 percent.
					If ((currUnit Mod 21) = 0) Then
						ReportProgress(bwr, False, CInt(CLng(currUnit) * 100 \ totlUnits), currUnit, prcsCount)
					End If

				End If

			Next

			Prcs.SetRetryCount(ArtfDb.GetCurrentIndex())
			Prcs.SetMaxRetries(prcsCount)

		Finally

			wkst.Dispose()

		End Try

		ArtfDb.Close()
		ArtfDb.Dispose()

	End Sub

	''' <summary>Parses the strChunkForParsing string.</summary>
	''' <param name="rdr">A binary reader.</param>
	''' <param name="byts">The buffer for a character string with two additional bytes for the next buffer zone.</param>
	''' <param name="file">The position of the strChunkForParsing relative to the beginning of the file.</param>
	Private Function BytesParsingMultiCore(rdr As IO.BinaryReader, byts() As Byte, file As Long) As Integer

		Dim tmpCnt As Integer = 0

		' The whole buffer, including the 512-byte overlap, is decoded at once, so match indexes
		' count from the chunk start.
		Dim strBuff As String = Enc.GetString(byts)

		Dim sync As New Object

		' Parallel.ForEach returns only after every pattern has finished this buffer. An exception
		' in any pattern comes out as an AggregateException and ends the worker with an error.
		Parallel.ForEach(EngineRes.GetItems(),
			Sub(hrtc As PatternMatcher)

				Dim mtch As MatchCollection = hrtc.GetRegex().Matches(strBuff)

				If (mtch.Count <> 0) Then

					For Each m As Match In mtch

						' The hit's file offset is the chunk start plus the match's character
						' index. That equals the byte offset only while Enc turns each byte into
						' exactly one character.
						Dim artf As New ArtifactDescriptor(file + m.Index, hrtc.GetScanTarget())

						' The patterns run in parallel, but ParseArtifact can seek and read the
						' one shared reader, and ArtfDb is shared too. Both steps and the counter
						' therefore stay under one lock. Records from different patterns reach
						' ArtfDb in no fixed order.
						SyncLock sync
							If (ParseArtifact(rdr, m, artf)) Then

								If (ArtfDb.AddRecord(artf)) Then
									tmpCnt += 1
								End If

							End If
						End SyncLock

					Next

				End If

			End Sub)

		Return tmpCnt

	End Function

	''' <summary>Parses the strChunkForParsing string using all processors.</summary>
	''' <param name="rdr">A binary reader.</param>
	''' <param name="byts">The buffer for a character string with two additional bytes for the next buffer zone.</param>
	''' <param name="file">The position of the strChunkForParsing relative to the beginning of the file.</param>
	Private Function BytesParsingMultiCorePO(rdr As IO.BinaryReader, byts() As Byte, file As Long) As Integer

		Dim tmpCnt As Integer = 0

		Dim strBuff As String = Enc.GetString(byts)

		Dim pllOptns As New ParallelOptions With {
			.MaxDegreeOfParallelism = Environment.ProcessorCount
		}

		Dim sync As New Object

		Parallel.ForEach(EngineRes.GetItems(), pllOptns,
			Sub(hrtc As PatternMatcher)

				Dim mtch As MatchCollection = hrtc.GetRegex().Matches(strBuff)

				If (mtch.Count <> 0) Then

					For Each m As Match In mtch

						Dim artf As New ArtifactDescriptor(file + m.Index, hrtc.GetScanTarget())

						SyncLock sync
							If (ParseArtifact(rdr, m, artf)) Then

								If (ArtfDb.AddRecord(artf)) Then
									tmpCnt += 1
								End If

							End If
						End SyncLock

					Next

				End If

			End Sub)

		Return tmpCnt

	End Function

	''' <summary>Parses the str string.</summary>
	''' <param name="rdr">A binary reader.</param>
	''' <param name="byts">The buffer for a character string with two additional bytes for the next buffer zone.</param>
	''' <param name="file">The position of the strChunkForParsing relative to the beginning of the file.</param>
	Private Function BytesParsingSingleCore(rdr As IO.BinaryReader, byts() As Byte, file As Long) As Integer

		Dim tmpCnt As Integer = 0

		Dim strBuff As String = Enc.GetString(byts)

		For Each hrtc As PatternMatcher In EngineRes.GetItems()

			Dim mtch As MatchCollection = hrtc.GetRegex().Matches(strBuff)

			If (mtch.Count <> 0) Then

				For Each m As Match In mtch

					Dim artf As New ArtifactDescriptor(file + m.Index, hrtc.GetScanTarget())

					If (ParseArtifact(rdr, m, artf)) Then

						If (ArtfDb.AddRecord(artf)) Then
							tmpCnt += 1
						End If

					End If

				Next

			End If

		Next

		Return tmpCnt

	End Function

	''' <summary>Starts the file processing: opens the source, searches it for artifacts and parses them.</summary>
	''' <param name="bwr">A background worker thread.</param>
	Private Function Processing(bwr As BackgroundWorker) As Boolean

		Dim wres As Boolean = True

		ReportResult(bwr, FileKind.ProcessStarted, String.Format(ResourceStrings12.LocalizedString075(), Prcs.GetDuration()))
		ReportResult(bwr, FileKind.FileOpening, String.Format(ResourceStrings12.LocalizedString083(), Prcs.GetSourceFileName()))

		Using rdr As IO.BinaryReader = SourceReaderFactory.OpenReader(Prcs.GetSourceFileName(), Prcs.GetSourceType())

			Prcs.SetFileSize(rdr.BaseStream.Length)
			Prcs.RecordEnvironmentInfo()
			Prcs.CopyProperties(SourceDictionaryFactory.GetDictionaryForSource(Prcs.GetSourceType(), rdr.BaseStream))

			ReportResult(bwr, FileKind.FileSize, rdr.BaseStream.Length.ToString())
			ReportResult(bwr, FileKind.SearchStarted, String.Format(ResourceStrings12.LocalizedString116(), Prcs.GetSourceFileName()))

			ChunkReading(bwr, rdr)

			' This wait keeps a pause made during the last chunk in force before the parse phase
			' starts. The cancel check also skips parsing altogether.
			ResetEvent.WaitOne()
			If (bwr.CancellationPending) Then
				Return wres
			End If

			ReportResult(bwr, FileKind.SearchFinished, String.Format(ResourceStrings12.LocalizedString117(), Prcs.GetRetryCount()))
			' The search phase closes at 100 percent with isReset True, and the parse phase then
			' reports its own progress.
			ReportProgress(bwr, True, 100, Prcs.GetFileSize(), Prcs.GetRetryCount())
			ReportResult(bwr, FileKind.ParseStarted, String.Format(ResourceStrings12.LocalizedString064(), Prcs.GetRetryCount()))

			RecordReading(bwr, rdr)

			ResetEvent.WaitOne()
			If (bwr.CancellationPending) Then
				Return wres
			End If

			ReportProgress(bwr, False, 100, Prcs.GetFileSize(), Prcs.GetMaxRetries())

		End Using

		' This check is reached only after a RequestStop that left the parse phase to finish.
		' False makes RunWorkerCompleted report Failed and keep the data file.
		If (CancelProcessing) Then
			wres = False
		End If

		Return wres

	End Function

	''' <summary>Reads the source file chunk by chunk and searches each chunk for artifacts.</summary>
	''' <param name="bwr">A background worker thread.</param>
	''' <param name="rdr">A binary reader.</param>
	Private Sub ChunkReading(bwr As BackgroundWorker, rdr As IO.BinaryReader)

		' ChunkSize must be greater than zero because it divides the file size. For a 2,500-byte
		' file and a ChunkSize of 1,000, lastPos is 2,000 and rest is 500. The reads then start at
		' 0 and 1,000 with 1,512 bytes each, and at 2,000 with 500 bytes. When the size is an
		' exact multiple of ChunkSize, the last pass reads zero bytes.
		Dim lastPos As Long = Prcs.GetFileSize() \ ChunkSize * ChunkSize
		Dim byts() As Byte
		Dim rest As Long = Prcs.GetFileSize() Mod ChunkSize

		' The pattern list and the hit database are created fresh for each run, from the job's
		' result entries and its data file path.
		EngineRes = New DistinctEntryList(Prcs.GetResultEntries())
		ArtfDb = New ManagedDatabaseReader(Prcs.GetDataFilePath())

		For pos As Long = 0 To lastPos Step ChunkSize

			ResetEvent.WaitOne()
			If (bwr.CancellationPending) Then
				Return
			End If

			' A stop from RequestStop differs from CancelWork. The hits found so far are kept and
			' finished, and Processing still parses them. It then returns False, so the run is
			' reported as Failed and the data file is kept.
			If (CancelProcessing) Then
				ReportResult(bwr, FileKind.SearchStopped, String.Format(ResourceStrings12.LocalizedString125(), pos))
				ArtfDb.Finish()
				Prcs.SetRetryCount(ArtfDb.GetCurrentIndex())
				Return
			End If

			' The parsers called during matching move the shared reader, so the stream has to be
			' put back at the chunk start before every read.
			rdr.BaseStream.Seek(pos, IO.SeekOrigin.Begin)

			If (pos = lastPos) Then
				byts = rdr.ReadBytes(CInt(rest))
			Else
				' Every chunk except the last reads 512 bytes past its end, so a pattern that
				' straddles a chunk boundary is still seen whole. ChunkSize + 512 must fit in an
				' Integer, or CInt throws an OverflowException.
				byts = rdr.ReadBytes(CInt(ChunkSize + 512L))
			End If

			Prcs.SetRetryCount(Prcs.GetRetryCount() + BytesParsingMultiCore(rdr, byts, pos))

			ReportProgress(bwr, True, CInt(pos * 100L \ Prcs.GetFileSize()), pos, Prcs.GetRetryCount())

		Next

		ArtfDb.Finish()
		' After Finish, RetryCount holds the number of hits found by the search. RecordReading
		' uses it as the number of records to parse.
		Prcs.SetRetryCount(ArtfDb.GetCurrentIndex())

	End Sub

	''' <summary>Handles artifacts parsing error and decides the next actions which are returning a result of an artifact parsing.</summary>
	''' <param name="m">A regular expression match.</param>
	''' <param name="artf">The search artifact that will be updated after parsing.</param>
	Private Function ParseArtifact(rdr As IO.BinaryReader, m As Match, artf As ArtifactDescriptor) As Boolean

		' Only the kinds listed here get a format check while searching; every other kind is
		' stored as matched. A False result drops the hit before it reaches the database. Some of
		' these checks read through rdr.
		Select Case artf.GetArtifactKind()

			Case BrowserArtifactType.DrameVelV4AppleSafariCookieXmlPlist

				Return CacheRecordReader.AdvanceByMatch(m, artf)

			Case BrowserArtifactType.DrameVelV4AppleSafariDownloadsXmlPlist

				Return XmlCountValidator.AdvanceByMatch(m, artf)

			Case BrowserArtifactType.DrameVelV4AppleSafariGenericBinaryPlist

				Return ObjectRecordExtractor.IsSectorAligned(artf)

			Case BrowserArtifactType.DrameVelV4AppleSafariHistoryXmlPlist

				Return XmlPayloadReader.AdvanceByMatch(m, artf)

			Case BrowserArtifactType.DrameVelV4ChromiumBasedV2Cache

				Return DictionaryPayloadWriter.ValidateMatch(rdr, m, artf)

			Case BrowserArtifactType.DrameVelV4ChromiumBasedSimpleCache

				Return RecordSerializer.IsMatchValid(rdr, m, artf)

			Case BrowserArtifactType.DrameVelV4InternetExplorerTravelLog

				Return MetadataExportJob.TryAdjustOffset(rdr, m, artf)

			Case BrowserArtifactType.DrameVelV4MozillaBasedV1Cache

				Return EntrySerializeTask.MatchesFilter(rdr, m, artf)

			Case BrowserArtifactType.DrameVelV4MozillaBasedV2Cache

				Return EntryExporter.TryExport(rdr, m, artf)

			Case BrowserArtifactType.DrameVelV4OperaPrestoV9TypedHistory

				Return DictionaryRecord.AdvancePosition(m, artf)

			Case BrowserArtifactType.DrameVelV4OperaPrestoV10SearchFieldHistory

				Return EntryProcessor.AdvanceMatch(m, artf)

			Case BrowserArtifactType.DrameVelV4MicrosoftEdgeCookieEntry

				Return SectionExtractor.IsValidHeader(rdr, m, artf)

			Case Else

				Return True

		End Select

	End Function

	''' <summary>Sand events to the view from a worker thread.</summary>
	''' <param name="bwr">A background worker thread.</param>
	''' <param name="isReset">True if the process is fully processed.</param>
	''' <param name="prcnt">File processing percent.</param>
	''' <param name="prcsCnt">Total processed bytes.</param>
	''' <param name="fltrCnt">Total filtered records.</param>
	Private Sub ReportProgress(bwr As BackgroundWorker, isReset As Boolean, prcnt As Integer, prcsCnt As Long, fltrCnt As Long)

		' Once the worker has finished, IsBusy is False and ReportProgress can no longer be used.
		' The handler is then called directly. That is the route taken from RunWorkerCompleted.
		If (bwr.IsBusy) Then
			bwr.ReportProgress(prcnt, New SegmentInfo(isReset, prcsCnt, fltrCnt))
		Else
			StateChanged.Invoke(isReset, prcnt, prcsCnt, fltrCnt)
		End If

	End Sub

	''' <summary>Sand events to the view from a worker thread.</summary>
	''' <param name="bwr">A background worker thread.</param>
	''' <param name="rslt">The result that processor returns.</param>
	''' <param name="msg">Result massages.</param>
	Private Sub ReportResult(bwr As BackgroundWorker, rslt As FileKind, msg As String)

		' While the worker runs, a result is wrapped in a ParseState and sent with 0 percent.
		' ProgressChanged sorts it from a SegmentInfo by its type.
		If (bwr.IsBusy) Then
			bwr.ReportProgress(0, New ParseState(rslt, msg))
		Else
			MessageReceived.Invoke(rslt, msg)
		End If

	End Sub

	Public Sub Dispose() _
	Implements IDisposable.Dispose
		Dispose4(True)
		GC.SuppressFinalize(Me)
	End Sub

	Protected Sub Dispose4(disposing As Boolean)
		If Not Me.IsDisposed Then
			If disposing Then
				BgrProcessing.Dispose()
				If ArtfDb IsNot Nothing Then
					ArtfDb.Dispose()
				End If
				ResetEvent.Dispose()
			End If

			Me.IsDisposed = True
		End If
	End Sub

End Class
