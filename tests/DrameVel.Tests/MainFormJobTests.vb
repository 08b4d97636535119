''' <summary>
''' The jobs of the main window, each driven as the program joins it: an item's click or the
''' handler the window wires. Where a job stops at a statement, text or licence answer the program
''' hides (see the README), the test shows it reaching that point.
''' </summary>
Public Class MainFormJobTests

    ''' <summary>
    ''' A text of the program's resources, as the hidden-string stand-in gives it.
    ''' </summary>
    Private Shared Function HiddenText(typeName As String, getter As String) As String
        Return CStr(InvokeShared(typeName, getter))
    End Function

    ''' <summary>Main starts the application, which opens the main window with its bars, grids, summary panel and status bar.</summary>
    <Fact>
    Public Sub MainOpensTheMainWindow()
        OnWindowThread(
            Sub()
                Dim seen As New List(Of String)()
                WhenShown("DrameVel.MainForm",
                          Sub(form)
                              Pump()
                              Dim menu As MenuStrip = Descendants(form).OfType(Of MenuStrip)().Single()
                              seen.AddRange(menu.Items.Cast(Of ToolStripItem)().Select(Function(item) item.Text))
                              seen.Add(Descendants(form).OfType(Of StatusStrip)().Single().Items(0).Text)
                              seen.Add(CStr(Descendants(form).OfType(Of DataGridView)().Count()))
                              seen.Add(Descendants(form).Single(Function(c) c.GetType().Name = "SummaryPanel").Visible.ToString())
                              form.Close()
                          End Sub)
                InvokeShared("DrameVel.MainApplication", "Main", New Object() {New String() {}})
                Assert.Contains("&File", seen)
                Assert.Contains("&Run", seen)
                Assert.Contains(HiddenText("DrameVel.MessageLabels", "GetLabelOne"), seen)
                Assert.Contains("2", seen)
                Assert.Contains("True", seen)
            End Sub)
    End Sub

    ''' <summary>The new-case item asks where the case file goes and opens its store there, whose connection text is hidden.</summary>
    <Fact>
    Public Sub NewCaseReachesTheStore()
        Dim caseFile As String = TempFile(".db")
        OnWindowThread(
            Sub()
                Dim form As Form = ShowMainForm()
                AnswerFileDialog(caseFile)
                Dim opening As ArgumentException = Assert.Throws(Of ArgumentException)(Sub() Click(form, "_logSaveItem"))
                Assert.Contains(caseFile, opening.Message)
                Assert.Null(Field(form, "_document"))
                form.Close()
            End Sub)
    End Sub

    ''' <summary>A new case first closes the store of the case that is open.</summary>
    <Fact>
    Public Sub NewCaseClosesTheOpenCase()
        Dim caseFile As String = TempFile(".case")
        Dim newCase As String = TempFile(".db")
        Try
            OnWindowThread(
                Sub()
                    Dim form As Form = ShowMainForm()
                    OpenCase(form, caseFile, 1, 2)
                    Dim previous As Object = Field(form, "_database")
                    AnswerFileDialog(newCase)
                    Assert.Throws(Of ArgumentException)(Sub() Click(form, "_logSaveItem"))
                    Assert.True(CBool(Field(previous, "_disposed")))
                    form.Close()
                End Sub)
        Finally
            File.Delete(caseFile)
            File.Delete(newCase)
        End Try
    End Sub

    ''' <summary>A recent case file is opened through the store, whose connection text is hidden; one that is gone is dropped from the list when the user says so.</summary>
    <Fact>
    Public Sub RecentFileIsOpenedOrDropped()
        Dim gone As String = TempFile(".case")
        Dim existing As String = TempFile(".case")
        File.WriteAllText(existing, String.Empty)
        Try
            OnWindowThread(
                Sub()
                    Dim recent As Object = NewOf("DrameVel.RecentHistory")
                    Invoke(recent, "AddRecent", gone)
                    Invoke(recent, "AddRecent", existing)
                    Dim form As Form = ShowMainForm()
                    Dim recentMenu = DirectCast(Field(form, "_logMoreSubItem"), DevExpress.XtraBars.BarSubItem)
                    Dim recentItem As Func(Of String, DevExpress.XtraBars.BarItem) =
                        Function(caption) recentMenu.LinksPersistInfo.Select(Function(link) DirectCast(Field(link, "Item"), DevExpress.XtraBars.BarItem)).FirstOrDefault(Function(item) item.Caption = caption)

                    Dim opening As ArgumentException = Assert.Throws(Of ArgumentException)(Sub() recentItem(existing).PerformClick())
                    Assert.Contains(existing, opening.Message)

                    Dim boxes As List(Of String) = AnswerBoxes(DialogResult.Yes)
                    recentItem(gone).PerformClick()
                    Assert.Equal(HiddenText("DrameVel.ResourceStrings14", "GetSecondaryText") & ": " & String.Format(HiddenText("DrameVel.ResourceStrings14", "GetPrimaryText"), gone), boxes.Single())
                    Assert.Null(recentItem(gone))
                    Assert.Equal(String.Empty, Invoke(NewOf("DrameVel.RecentHistory"), "GetRecentValueFor", gone))
                    form.Close()
                End Sub)
        Finally
            File.Delete(existing)
        End Try
    End Sub

    ''' <summary>The add-job item opens the job editor with a new job; the saved job reaches the store's hidden insert.</summary>
    <Fact>
    Public Sub AddJobSavesTheEditorsJob()
        Dim source As String = TempFile(".bin")
        Dim caseFile As String = TempFile(".case")
        File.WriteAllBytes(source, New Byte(1023) {})
        Try
            OnWindowThread(
                Sub()
                    Dim form As Form = ShowMainForm()
                    OpenCase(form, caseFile)
                    Dim job As Object = Nothing
                    WhenShown("DrameVel.DeviceSetupForm",
                              Sub(editor)
                                  job = Field(editor, "_job")
                                  Descendants(editor).Single(Function(c) c.Name = "_txtIntitule").Text = source
                                  Descendants(editor).Single(Function(c) c.Name = "txtFilePath").Text = Path.GetTempPath()
                                  Descendants(editor).Single(Function(c) c.Name = "txtsousTitre").Text = "case 1"
                                  DirectCast(Descendants(editor).Single(Function(c) c.Name = "btnCancel"), Button).PerformClick()
                              End Sub)
                    Dim boxes As List(Of String) = AnswerBoxes(DialogResult.OK)
                    Click(form, "_newJobItem")
                    Assert.Equal(source, Invoke(job, "GetSourceFileName"))
                    Assert.Equal(Path.GetTempPath(), Invoke(job, "GetSourceRoot"))
                    Assert.Equal("case 1", Invoke(job, "GetLogPath"))
                    Assert.NotEmpty(DirectCast(Invoke(job, "GetResultEntries"), IList).Cast(Of Object)())
                    Assert.StartsWith(HiddenText("DrameVel.ResourceStrings11", "GetStringResource02") & ": ", boxes.Single())
                    form.Close()
                End Sub)
        Finally
            File.Delete(source)
            File.Delete(caseFile)
        End Try
    End Sub

    ''' <summary>The editor's choose-device item lists the disks (WMI's stand-in; here a file stands in for one, as this sandbox opens no device); the disk chosen becomes the job's source.</summary>
    <Fact>
    Public Sub ChosenDiskBecomesTheJobsSource()
        Dim caseFile As String = TempFile(".case")
        Dim root As String = TempFile(String.Empty)
        Directory.CreateDirectory(Path.Combine(root, "sys/block/vdz/device"))
        File.WriteAllText(Path.Combine(root, "sys/block/vdz/size"), "2048")
        Directory.CreateDirectory(Path.Combine(root, "dev"))
        File.WriteAllBytes(Path.Combine(root, "dev/vdz"), New Byte(1048575) {})
        Environment.SetEnvironmentVariable("DEVICES_ROOT", root)
        Try
            OnWindowThread(
                Sub()
                    Dim form As Form = ShowMainForm()
                    OpenCase(form, caseFile)
                    Dim job As Object = Nothing
                    XtraForm.ShownHook =
                        Sub(shown)
                            If shown.GetType().FullName = "DrameVel.DeviceSelectionForm" Then
                                DirectCast(Field(shown, "OkButton"), Button).PerformClick()
                            ElseIf shown.GetType().FullName = "DrameVel.DeviceSetupForm" Then
                                job = Field(shown, "_job")
                                DirectCast(Field(shown, "_chooseDeviceItem"), DevExpress.XtraBars.BarItem).PerformClick()
                                Descendants(shown).Single(Function(c) c.Name = "txtFilePath").Text = Path.GetTempPath()
                                DirectCast(Descendants(shown).Single(Function(c) c.Name = "btnCancel"), Button).PerformClick()
                            End If
                        End Sub
                    Click(form, "_newJobItem")
                    Assert.Equal("\\.\PHYSICALDRIVE0", Invoke(job, "GetSourceFileName"))
                    Assert.Equal("PhysicalDisk", Invoke(job, "GetSourceType").ToString())
                    form.Close()
                End Sub)
        Finally
            Environment.SetEnvironmentVariable("DEVICES_ROOT", Nothing)
            Directory.Delete(root, True)
            File.Delete(caseFile)
        End Try
    End Sub

    ''' <summary>Editing the focused job reaches the store's hidden lookup of the job.</summary>
    <Fact>
    Public Sub EditJobLooksTheJobUp()
        Dim caseFile As String = TempFile(".case")
        Try
            OnWindowThread(
                Sub()
                    Dim form As Form = ShowMainForm()
                    OpenCase(form, caseFile, 7)
                    Dim boxes As List(Of String) = AnswerBoxes(DialogResult.OK)
                    Click(form, "_editJobItem")
                    Assert.StartsWith(HiddenText("DrameVel.ResourceStrings11", "GetStringResource06") & ": ", boxes.Last())
                    form.Close()
                End Sub)
        Finally
            File.Delete(caseFile)
        End Try
    End Sub

    ''' <summary>Deleting asks first; No keeps the job, Yes reaches the store's hidden delete.</summary>
    <Fact>
    Public Sub DeleteJobAsksThenDeletes()
        Dim caseFile As String = TempFile(".case")
        Try
            OnWindowThread(
                Sub()
                    Dim form As Form = ShowMainForm()
                    OpenCase(form, caseFile, 3)
                    Dim boxes As List(Of String) = AnswerBoxes(DialogResult.No)
                    Click(form, "_deleteJobItem")
                    Assert.Equal(HiddenText("DrameVel.ResourceStrings11", "GetStringResource44") & ": " & String.Format(HiddenText("DrameVel.ResourceStrings11", "GetStringResource43"), 3), boxes.Single())
                    boxes = AnswerBoxes(DialogResult.Yes)
                    Click(form, "_deleteJobItem")
                    Assert.StartsWith(HiddenText("DrameVel.ResourceStrings11", "GetStringResource04") & ": ", boxes.Last())
                    Assert.Equal({3L}, JobIds(form))
                    form.Close()
                End Sub)
        Finally
            File.Delete(caseFile)
        End Try
    End Sub

    ''' <summary>The four move items reorder the list; each new order reaches the store's hidden save.</summary>
    <Fact>
    Public Sub MoveItemsReorderTheJobs()
        Dim caseFile As String = TempFile(".case")
        Try
            OnWindowThread(
                Sub()
                    Dim form As Form = ShowMainForm()
                    OpenCase(form, caseFile, 1, 2, 3)
                    Dim boxes As List(Of String) = AnswerBoxes(DialogResult.OK)
                    Invoke(form, "FocusRow", 2)
                    Click(form, "_retryItem")
                    Assert.Equal({3L, 1L, 2L}, JobIds(form))
                    Click(form, "_moveDownItem")
                    Assert.Equal({1L, 3L, 2L}, JobIds(form))
                    Click(form, "_moveUpItem")
                    Assert.Equal({1L, 2L, 3L}, JobIds(form))
                    Click(form, "_cancelItem")
                    Assert.Equal({1L, 3L, 2L}, JobIds(form))
                    Assert.Equal(4, boxes.Where(Function(box) box.StartsWith(HiddenText("DrameVel.ResourceStrings11", "GetStringResource21") & ": ")).Count())
                    form.Close()
                End Sub)
        Finally
            File.Delete(caseFile)
        End Try
    End Sub

    ''' <summary>The run item saves the order of the queue first, which reaches the store's hidden save; no run starts.</summary>
    <Fact>
    Public Sub RunStartsWithSavingTheQueue()
        Dim caseFile As String = TempFile(".case")
        Try
            OnWindowThread(
                Sub()
                    Dim form As Form = ShowMainForm()
                    OpenCase(form, caseFile, 1)
                    Dim boxes As List(Of String) = AnswerBoxes(DialogResult.OK)
                    Click(form, "_refreshItem")
                    Assert.StartsWith(HiddenText("DrameVel.ResourceStrings11", "GetStringResource21") & ": ", boxes.Single())
                    Assert.Null(Field(form, "_backupTask"))
                    form.Close()
                End Sub)
        Finally
            File.Delete(caseFile)
        End Try
    End Sub

    ''' <summary>A started job keeps the name and folder the validator gave it; its report and Open job folder go there.</summary>
    <Fact>
    Public Sub StartedJobKeepsItsFolder()
        Dim caseFile As String = TempFile(".case")
        Dim root As String = TempFile("")
        Try
            OnWindowThread(
                Sub()
                    Dim form As Form = ShowMainForm()
                    OpenCase(form, caseFile, 1)
                    Dim job As Object = NewOf("DrameVel.JobContext")
                    Invoke(job, "SetDuration", 1L)
                    Invoke(job, "SetSourceRoot", root)
                    Invoke(job, "SetJobName", "1_validated")
                    Dim task As Object = NewOf("DrameVel.ItemProcessor", Nothing, Nothing)
                    SetField(task, "_currentItem", job)
                    SetField(form, "_backupTask", task)
                    Invoke(form, "HandleJobEvent", [Enum].Parse(Program.GetType("DrameVel.FileKind"), "ProcessStarted"), "started")
                    Assert.Equal(Path.Combine(root, "1_validated"), Field(form, "_jobName"))
                    Assert.True(File.Exists(Path.Combine(root, "1_validated", "Report.txt")))
                    Invoke(Field(form, "_document"), "SetEnabled", False)
                    form.Close()
                End Sub)
        Finally
            File.Delete(caseFile)
            If Directory.Exists(root) Then Directory.Delete(root, True)
        End Try
    End Sub

    ''' <summary>During a run, closing the window asks to stop instead; pausing holds the run and reaches the hidden status write.</summary>
    <Fact>
    Public Sub ClosingOrPausingARun()
        Dim caseFile As String = TempFile(".case")
        Try
            OnWindowThread(
                Sub()
                    Dim form As Form = ShowMainForm()
                    OpenCase(form, caseFile, 1)
                    Dim task As Object = NewOf("DrameVel.ItemProcessor", Nothing, Nothing)
                    Dim job As Object = NewOf("DrameVel.JobContext")
                    Invoke(job, "SetDuration", 1L)
                    Invoke(job, "SetState", [Enum].ToObject(Program.GetType("DrameVel.JobStatus"), 8))
                    SetField(task, "_currentItem", job)
                    SetField(task, "_state", [Enum].ToObject(Program.GetType("DrameVel.ControllerState"), 1))
                    SetField(form, "_backupTask", task)
                    Invoke(Field(form, "_document"), "SetEnabled", True)
                    Invoke(form, "SetPausedState")

                    Dim boxes As List(Of String) = AnswerBoxes(DialogResult.No)
                    form.Close()
                    Assert.True(form.Visible)
                    Assert.Equal("Stop the run?", boxes.Single().Substring(boxes.Single().IndexOf(": ") + 2))

                    Click(form, "_pauseItem")
                    Assert.Equal("Paused", Invoke(job, "GetState").ToString())
                    Assert.StartsWith(HiddenText("DrameVel.ResourceStrings11", "GetStringResource19") & ": ", boxes.Last())

                    Invoke(Field(form, "_document"), "SetEnabled", False)
                    form.Close()
                End Sub)
        Finally
            File.Delete(caseFile)
        End Try
    End Sub

    ''' <summary>Focusing a job asks the store for its details (hidden lookup); the panel copies what it shows.</summary>
    <Fact>
    Public Sub FocusedJobDetails()
        Dim caseFile As String = TempFile(".case")
        Try
            OnWindowThread(
                Sub()
                    Dim form As Form = ShowMainForm()
                    Dim boxes As List(Of String) = AnswerBoxes(DialogResult.OK)
                    OpenCase(form, caseFile, 1, 2)
                    Invoke(form, "FocusRow", 1)
                    Pump()
                    Assert.Contains(boxes, Function(box) box.StartsWith(HiddenText("DrameVel.ResourceStrings11", "GetStringResource08") & ": "))
                    Dim panel As Object = Field(form, "_tracker")
                    Dim job As Object = NewOf("DrameVel.JobContext")
                    Invoke(job, "SetSourceFileName", "/evidence/History")
                    Invoke(job, "SetState", [Enum].ToObject(Program.GetType("DrameVel.JobStatus"), 6))
                    Invoke(panel, "ApplyStatus", job)
                    Invoke(panel, "LogoImage_DoubleClick", panel, EventArgs.Empty)
                    Assert.Contains("Program Name: /evidence/History", Clipboard.GetText())
                    form.Close()
                End Sub)
        Finally
            File.Delete(caseFile)
        End Try
    End Sub

    ''' <summary>The job-folder item is offered only for a folder that exists, and opens it; the log-folder item opens the log folder.</summary>
    <Fact>
    Public Sub OpenWorkAndLogFolders()
        OnWindowThread(
            Sub()
                Dim form As Form = ShowMainForm()
                Dim openItem = DirectCast(Field(form, "_openItem"), DevExpress.XtraBars.BarItem)
                SetField(form, "_jobName", Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")))
                Invoke(form, "UpdateFolderButtonState", form, EventArgs.Empty)
                Assert.False(openItem.Enabled)
                SetField(form, "_jobName", Path.GetTempPath())
                Invoke(form, "UpdateFolderButtonState", form, EventArgs.Empty)
                Assert.True(openItem.Enabled)
                ' Without a program that opens folders here, the launcher tells why.
                Dim boxes As List(Of String) = AnswerBoxes(DialogResult.OK)
                openItem.PerformClick()
                Assert.All(boxes, Sub(box) Assert.StartsWith(HiddenText("DrameVel.ResourceStrings11", "GetStringResource34") & ": ", box))
                ' The log folder's path, hidden, is started: here a program of that name on the PATH notes that it ran.
                Dim bin As String = TempFile(String.Empty)
                Directory.CreateDirectory(bin)
                Dim logFolder As String = Path.Combine(bin, HiddenText("DrameVel.MessageLabels", "GetLabelOne"))
                File.WriteAllText(logFolder, "#!/bin/sh" & vbLf & "touch " & logFolder & ".started" & vbLf)
                Process.Start("chmod", "+x " & logFolder).WaitForExit()
                Dim searchPath As String = Environment.GetEnvironmentVariable("PATH")
                Environment.SetEnvironmentVariable("PATH", bin & ":" & searchPath)
                Try
                    Click(form, "_logFolderItem")
                    Dim waited As Integer = 0
                    While Not File.Exists(logFolder & ".started") AndAlso waited < 100
                        Threading.Thread.Sleep(50)
                        waited += 1
                    End While
                    Assert.True(File.Exists(logFolder & ".started"))
                Finally
                    Environment.SetEnvironmentVariable("PATH", searchPath)
                    Directory.Delete(bin, True)
                End Try
                form.Close()
            End Sub)
    End Sub

    ''' <summary>The log is copied, exported to CSV (one line per entry) and to a workbook.</summary>
    <Fact>
    Public Sub LogExports()
        Dim csv As String = TempFile(".csv")
        Dim xlsx As String = TempFile(".xlsx")
        Try
            OnWindowThread(
                Sub()
                    Dim form As Form = ShowMainForm()
                    Invoke(form, "LogMessage", [Enum].Parse(Program.GetType("DrameVel.LogLevel"), "Info"), "first", False)
                    Invoke(form, "LogMessage", [Enum].Parse(Program.GetType("DrameVel.LogLevel"), "Warning"), "second", False)
                    Pump()
                    AnswerFileDialog(csv)
                    Click(form, "_exportCsvItem")
                    Assert.Equal(2, File.ReadAllLines(csv).Length)
                    AnswerFileDialog(xlsx)
                    Click(form, "_exportXlsxItem")
                    Using workbook = IO.Compression.ZipFile.OpenRead(xlsx)
                        Dim sheet As String = New StreamReader(workbook.GetEntry("xl/worksheets/sheet1.xml").Open()).ReadToEnd()
                        Assert.Contains("second", sheet)
                    End Using
                    Click(form, "_selectAllItem")
                    Click(form, "_copyItem")
                    Assert.Contains("first", Clipboard.GetText())
                    form.Close()
                End Sub)
        Finally
            File.Delete(csv)
            File.Delete(xlsx)
        End Try
    End Sub

    ''' <summary>The settings item (ShowAboutDialog) opens the buffer and mode settings and keeps them in the settings file.</summary>
    <Fact>
    Public Sub SettingsAreKept()
        OnWindowThread(
            Sub()
                Dim form As Form = ShowMainForm()
                Dim caption As Label = Nothing
                WhenShown("DrameVel.BlockSizeSettingsForm",
                          Sub(settings)
                              caption = DirectCast(Field(Field(settings, "InfoPanel"), "CaptionLabel"), Label)
                              DirectCast(Field(settings, "BlockSizeEdit"), ComboBox).SelectedItem = 64
                              DirectCast(Field(settings, "ModeEdit"), ComboBox).SelectedItem = [Enum].Parse(Program.GetType("DrameVel.BuildMode"), "Debug")
                              DirectCast(Field(settings, "OkButton"), Button).PerformClick()
                          End Sub)
                Click(form, "_settingsItem")
                ' Read back from the settings file by a new instance.
                Dim userSettings As Object = NewOf("DrameVel.UserSettings")
                Assert.Equal(64, Invoke(userSettings, "GetBufferSize"))
                Assert.Equal("Debug", Invoke(userSettings, "GetMode").ToString())
                ' The closed form's separator no longer follows the skin.
                caption.ForeColor = Drawing.Color.Red
                ChoosePalette(form, "Dark")
                Assert.Equal(Drawing.Color.Red, caption.ForeColor)
                form.Close()
            End Sub)
    End Sub

    ''' <summary>A palette chosen from the palette item is kept in the settings.</summary>
    <Fact>
    Public Sub PaletteIsKept()
        OnWindowThread(
            Sub()
                Dim form As Form = ShowMainForm()
                ChoosePalette(form, "Dark")
                form.Close()
                Dim userSettings As Object = Program.GetType("DrameVel.UserSettings").BaseType.GetProperty("Instance").GetValue(Nothing)
                Assert.Equal("Dark", Invoke(userSettings, "GetProfileName"))
            End Sub)
    End Sub

    ''' <summary>The update item checks the version file on the server the setting names (a local stand-in here).</summary>
    <Fact>
    Public Sub UpdateCheckReadsTheServer()
        Dim settings As System.Configuration.ApplicationSettingsBase = DirectCast(Program.GetType("DrameVel.My.MySettings").GetProperty("Default").GetValue(Nothing), System.Configuration.ApplicationSettingsBase)
        Dim url As String = CStr(settings("UpdateUrl"))
        ' The setting is pointed at a loopback port that nothing holds.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim prefix As String = "http://localhost:" & DirectCast(free.LocalEndpoint, Net.IPEndPoint).Port & "/version/"
        free.Stop()
        settings("UpdateUrl") = prefix & url.Substring(url.LastIndexOf("/"c) + 1)
        Using server As New Net.HttpListener()
            server.Prefixes.Add(prefix)
            server.Start()
            server.BeginGetContext(
                Sub(result)
                    Dim context As Net.HttpListenerContext = server.EndGetContext(result)
                    Dim reply As Byte() = Text.Encoding.UTF8.GetBytes(String.Join(Environment.NewLine, "99.0.0.0", "2030-01-31", "abc123", "http://localhost/download"))
                    context.Response.OutputStream.Write(reply, 0, reply.Length)
                    context.Response.Close()
                End Sub, Nothing)
            OnWindowThread(
                Sub()
                    Dim form As Form = ShowMainForm()
                    Dim shown As String = Nothing
                    WhenShown("DrameVel.UpdateForm",
                              Sub(update)
                                  Dim checkAgain As Control = DirectCast(Field(update, "BtnCheckAgain"), Control)
                                  Dim waited As Integer = 0
                                  While Not checkAgain.Visible AndAlso waited < 200
                                      Application.DoEvents()
                                      Threading.Thread.Sleep(50)
                                      waited += 1
                                  End While
                                  shown = checkAgain.Visible.ToString()
                                  update.Close()
                              End Sub)
                    Click(form, "_updateItem")
                    Assert.Equal("True", shown)
                    form.Close()
                End Sub)
        End Using
        settings("UpdateUrl") = url
    End Sub

    ''' <summary>The about item shows the program and system; the licence item shows the licence record (empty: the hidden code gives none).</summary>
    <Fact>
    Public Sub AboutAndLicence()
        OnWindowThread(
            Sub()
                Dim form As Form = ShowMainForm()
                Dim rows As New List(Of String)()
                WhenShown("DrameVel.AboutForm",
                          Sub(about)
                              Dim tree As Object = Field(about, "InfoTree")
                              Dim nameColumn As Object = Field(about, "NameColumn")
                              Dim valueColumn As Object = Field(about, "ValueColumn")
                              For Each node As Object In DirectCast(tree.GetType().GetProperty("Nodes").GetValue(tree), IEnumerable)
                                  For Each child As Object In DirectCast(node.GetType().GetProperty("Nodes").GetValue(node), IEnumerable)
                                      rows.Add(CStr(child.GetType().GetMethod("GetValue").Invoke(child, {valueColumn})))
                                  Next
                              Next
                              about.Close()
                          End Sub)
                Click(form, "_aboutItem")
                Assert.Contains(Application.ProductVersion, rows)
                Dim licence As String = Nothing
                WhenShown("DrameVel.AboutForm2",
                          Sub(about)
                              licence = DirectCast(Field(about, "InfoMemo"), Control).Text
                              about.Close()
                          End Sub)
                Click(form, "_helpItem")
                Assert.Contains(HiddenText("DrameVel.LocalizedStrings3", "GetMessage5"), licence)
                form.Close()
            End Sub)
    End Sub

    ''' <summary>An unhandled exception opens the crash report, which is saved as text; closing it ends the program.</summary>
    <Fact>
    Public Sub CrashReportIsSaved()
        Dim report As String = TempFile(".txt")
        Try
            OnWindowThread(
                Sub()
                    Dim application As Object = NewOf("DrameVel.MainApplication")
                    WhenShown("DrameVel.DiagnosticsReportForm",
                              Sub(crash)
                                  AnswerFileDialog(report)
                                  DirectCast(Field(crash, "btnCodeFooterApply"), Button).PerformClick()
                                  DirectCast(Field(crash, "btnCodeFooterCancel"), Button).PerformClick()
                              End Sub)
                    Dim args As New ApplicationServices.UnhandledExceptionEventArgs(False, New InvalidOperationException("broken on purpose"))
                    Invoke(application, "MainApplication_UnhandledException", application, args)
                    Assert.True(args.ExitApplication)
                End Sub)
            Assert.Contains("broken on purpose", File.ReadAllText(report))
        Finally
            File.Delete(report)
        End Try
    End Sub

    ''' <summary>With a dongle licence (Bit15), a device change re-checks the dongle; the stand-in refuses, and cancelling closes the window.</summary>
    <Fact>
    Public Sub DongleRecheckIsRefused()
        OnWindowThread(
            Sub()
                Dim form As Form = ShowMainForm()
                SetField(form, "_powerOptions", [Enum].ToObject(Program.GetType("DrameVel.StatusFlags"), 1 << 15))
                SetField(Field(form, "_appContext"), "_revision", CType(1UI, UInteger?))
                Dim boxes As List(Of String) = AnswerBoxes(DialogResult.Cancel)
                Dim deviceArrival As Message = Message.Create(form.Handle, 537, New IntPtr(32768), IntPtr.Zero)
                form.GetType().GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly).Invoke(form, {deviceArrival})
                Assert.Equal(HiddenText("DrameVel.Resources2", "ResourceString10") & ": ", boxes.Single().Substring(0, HiddenText("DrameVel.Resources2", "ResourceString10").Length + 2))
                Assert.True(CBool(Field(form, "_cancelRequested")))
                Assert.True(form.IsDisposed OrElse Not form.Visible)
            End Sub)
    End Sub

End Class
