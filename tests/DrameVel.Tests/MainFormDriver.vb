''' <summary>
''' Drives DrameVel's main window as its user does, on a window thread of its own: its bar items are
''' clicked, and the message boxes, forms and file dialogs it opens are answered. The program's types
''' are its own (Friend), so they are reached by name.
''' </summary>
Friend Module MainFormDriver

    Friend ReadOnly Program As Assembly = Assembly.Load("DrameVel")

    Private Const Members As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>
    ''' The settings and the recent list of the tests' runs are kept in a folder of their own.
    ''' </summary>
    Sub New()
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Path.GetTempPath(), "DrameVel.Tests.config"))
    End Sub

    ''' <summary>
    ''' The one thread that owns the tests' windows, as the program has one window thread (Mono's
    ''' window message marshalling stays with the first thread that uses it).
    ''' </summary>
    Private ReadOnly WindowThreadWork As New Concurrent.BlockingCollection(Of Action)()

    Private ReadOnly WindowThread As Threading.Thread = StartWindowThread()

    Private Function StartWindowThread() As Threading.Thread
        Dim thread As New Threading.Thread(
            Sub()
                Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                For Each work As Action In WindowThreadWork.GetConsumingEnumerable()
                    work()
                Next
            End Sub) With {.IsBackground = True}
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.Start()
        Return thread
    End Function

    ''' <summary>
    ''' Runs the test on the window thread, and hands on what it throws.
    ''' </summary>
    Friend Sub OnWindowThread(test As Action)
        Dim failure As Exception = Nothing
        Using done As New Threading.ManualResetEventSlim()
            WindowThreadWork.Add(
                Sub()
                    Try
                        ' No box is left waiting for a user.
                        AnswerBoxes(DialogResult.OK)
                        test()
                    Catch ex As Exception
                        failure = ex
                    Finally
                        XtraMessageBox.Answer = Nothing
                        XtraForm.ShownHook = Nothing
                        done.Set()
                    End Try
                End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>
    ''' The main window, shown and initialized as the program shows it.
    ''' </summary>
    Friend Function ShowMainForm() As Form
        Dim form As Form = DirectCast(Activator.CreateInstance(Program.GetType("DrameVel.MainForm")), Form)
        form.Show()
        Pump()
        Return form
    End Function

    Friend Sub Pump()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    Friend Function NewOf(typeName As String, ParamArray arguments As Object()) As Object
        Return Activator.CreateInstance(Program.GetType(typeName), Members, Nothing, arguments, Nothing)
    End Function

    ''' <summary>
    ''' A field, or a control the designer declared WithEvents (a property over a hidden field).
    ''' </summary>
    Friend Function Field(target As Object, name As String) As Object
        Dim variable As FieldInfo = target.GetType().GetField(name, Members)
        If variable IsNot Nothing Then Return variable.GetValue(target)
        Return target.GetType().GetProperty(name, Members).GetValue(target)
    End Function

    Friend Sub SetField(target As Object, name As String, value As Object)
        Dim variable As FieldInfo = target.GetType().GetField(name, Members)
        If variable IsNot Nothing Then
            variable.SetValue(target, value)
        Else
            target.GetType().GetProperty(name, Members).SetValue(target, value)
        End If
    End Sub

    Friend Function Invoke(target As Object, name As String, ParamArray arguments As Object()) As Object
        Dim method As MethodInfo = target.GetType().GetMethods(Members).First(Function(m) m.Name = name AndAlso m.GetParameters().Length = arguments.Length)
        Try
            Return method.Invoke(target, arguments)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Friend Function InvokeShared(typeName As String, name As String, ParamArray arguments As Object()) As Object
        Try
            Return Program.GetType(typeName).GetMethod(name, Members).Invoke(Nothing, arguments)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>
    ''' Clicks the bar item that the main window keeps in the field of that name.
    ''' </summary>
    Friend Sub Click(form As Form, itemField As String)
        DirectCast(Field(form, itemField), DevExpress.XtraBars.BarItem).PerformClick()
    End Sub

    ''' <summary>
    ''' Chooses the palette of that name from the main window's palette item.
    ''' </summary>
    Friend Sub ChoosePalette(form As Form, name As String)
        Dim palette = Descendants(form).OfType(Of MenuStrip)().Single().Items.OfType(Of ToolStripMenuItem)().Single(Function(item) item.Text = "Palette")
        palette.DropDownItems.Cast(Of ToolStripItem)().Single(Function(item) item.Text = name).PerformClick()
    End Sub

    ''' <summary>
    ''' Every message box gets the given answer; the boxes shown are listed as caption and text.
    ''' </summary>
    Friend Function AnswerBoxes(answer As DialogResult) As List(Of String)
        Dim shown As New List(Of String)()
        XtraMessageBox.Answer = Function(text, caption, buttons)
                                    shown.Add(caption & ": " & text)
                                    Return answer
                                End Function
        Return shown
    End Function

    ''' <summary>
    ''' Each form of the given type is handed, once shown, to the test, which fills it in and closes it.
    ''' </summary>
    Friend Sub WhenShown(typeName As String, handle As Action(Of Form))
        XtraForm.ShownHook = Sub(shownForm)
                                 If shownForm.GetType().FullName = typeName Then handle(shownForm)
                             End Sub
    End Sub

    ''' <summary>
    ''' The next file dialog is answered with the given file.
    ''' </summary>
    Friend Sub AnswerFileDialog(fileName As String)
        Dim timer As New Timer() With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "DialogForm")
                If dialog Is Nothing Then Return
                timer.Stop()
                timer.Dispose()
                Dim names As ComboBox = Descendants(dialog).OfType(Of ComboBox)().Last(Function(c) c.GetType() Is GetType(ComboBox))
                names.Text = fileName
                Descendants(dialog).OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open" OrElse b.Text = "OK").PerformClick()
            End Sub
        timer.Start()
    End Sub

    Friend Iterator Function Descendants(parent As Control) As IEnumerable(Of Control)
        For Each child As Control In parent.Controls
            Yield child
            For Each inner As Control In Descendants(child)
                Yield inner
            Next
        Next
    End Function

    ''' <summary>
    ''' The text the hidden-string stand-in gives for an id, as the program's error messages name it.
    ''' </summary>
    Friend Function Hidden(id As Integer) As String
        Return CStr(InvokeShared("DrameVel.StringResources2", "GetString", id))
    End Function

    Friend Function TempFile(extension As String) As String
        Return Path.Combine(Path.GetTempPath(), "DrameVel.Tests." & Guid.NewGuid().ToString("N") & extension)
    End Function

    ''' <summary>
    ''' A case file store whose connection is open on a new file; the store's own statements then run
    ''' against it (the connection text, like the statements, is hidden, see the README).
    ''' </summary>
    Friend Function OpenStore(fileName As String) As Object
        Dim store As Object = NewOf("DrameVel.SqliteStore", fileName)
        Dim connectionType As Type = store.GetType().GetField("_connection", Members).FieldType
        Dim connection As Object = Activator.CreateInstance(connectionType, "Data Source=" & fileName, True)
        connectionType.GetMethod("Open").Invoke(connection, Nothing)
        SetField(store, "_connection", connection)
        Return store
    End Function

    ''' <summary>
    ''' The main window with a case open: its store and document, and the given jobs in the list.
    ''' </summary>
    Friend Sub OpenCase(form As Form, caseFile As String, ParamArray jobIds As Long())
        SetField(form, "_database", OpenStore(caseFile))
        SetField(form, "_document", NewOf("DrameVel.SourceFile", caseFile))
        Dim entries As Object = Field(form, "_jobEntries")
        For Each jobId As Long In jobIds
            entries.GetType().GetMethod("Add").Invoke(entries, {NewOf("DrameVel.Import.JobListEntry", jobId, "case", "evidence", "notes", [Enum].ToObject(Program.GetType("DrameVel.JobStatus"), 6), CInt(jobId - 1))})
        Next
        Invoke(form, "SetCompletedState", False)
        If jobIds.Length > 0 Then Invoke(form, "FocusRow", 0)
        Pump()
    End Sub

    Friend Function JobIds(form As Form) As List(Of Long)
        Return DirectCast(Field(form, "_jobEntries"), IEnumerable).Cast(Of Object)().Select(Function(entry) CLng(entry.GetType().GetProperty("Address").GetValue(entry))).ToList()
    End Function

End Module
