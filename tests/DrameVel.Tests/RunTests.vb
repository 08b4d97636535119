Imports System.ComponentModel
Imports System.Runtime.Serialization

''' <summary>
''' The run that MainForm.PrepareRun starts. The case file's statements are hidden, so
''' PrepareRun stops at its first one (MainFormJobTests.RunStartsWithSavingTheQueue); here each later step gets the job that
''' the store's hidden select would list, and runs up to the hidden statement or text it stops at.
''' </summary>
Public Class RunTests
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "DrameVelRun" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Mono.Data.Sqlite.SqliteConnection.ClearAllPools()
        Directory.Delete(_folder, True)
    End Sub

    Private Function Acquire(data As Byte()) As String
        Dim start As New ProcessStartInfo("ewfacquirestream", "-C C-17 -q -t " & Path.Combine(_folder, "image")) With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using tool As Process = Process.Start(start)
            tool.StandardInput.BaseStream.Write(data, 0, data.Length)
            tool.StandardInput.Close()
            tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
        End Using
        Return Path.Combine(_folder, "image.E01")
    End Function

    ''' <summary>A job as the store lists it, and the validator of PrepareRun on it (made without the constructor's hidden select).</summary>
    Private Function Validate(source As String, ByRef job As Object) As Object
        job = NewOf("DrameVel.JobContext")
        Invoke(job, "SetDuration", 1L)
        Invoke(job, "SetSourceFileName", source)
        Invoke(job, "SetSourceRoot", Path.Combine(_folder, "out"))
        Dim validator As Object = FormatterServices.GetUninitializedObject(Program.GetType("DrameVel.SourceValidator"))
        SetField(validator, "currItem", job)
        Return validator
    End Function

    ''' <summary>A file and an E01 image are validated; each step stops where the program hides a statement or text.</summary>
    <Fact>
    Public Sub FileAndImageAreValidatedUpToTheirHiddenStatements()
        Dim data(65535) As Byte
        Dim plain As String = Path.Combine(_folder, "plain.bin")
        File.WriteAllBytes(plain, data)
        Dim image As String = Acquire(data)
        OnWindowThread(
            Sub()
                Dim form As Form = ShowMainForm()
                OpenCase(form, Path.Combine(_folder, "case.db"))
                Dim store As Object = Field(form, "_database")
                ' The validator and the queue list the jobs by a hidden select.
                Dim listing As Exception = Assert.ThrowsAny(Of Exception)(Sub() NewOf("DrameVel.SourceValidator", store))
                Assert.Contains(Hidden(-1982326543), listing.InnerException.Message)

                Dim plainJob As Object = Nothing
                Dim validator As Object = Validate(plain, plainJob)
                SetField(validator, "m_ext", store)
                Dim items As IList = DirectCast(Activator.CreateInstance(GetType(List(Of )).MakeGenericType(plainJob.GetType())), IList)
                items.Add(plainJob)
                SetField(validator, "m_items", items)
                ' The job's folders wait for the hidden write of its name.
                Assert.False(CBool(Invoke(validator, "ValidateAll")))
                Assert.Contains(Hidden(-1982330902), CStr(Invoke(validator, "GetErrorMessage")))
                ' The file passes its checks; its type is then written by a hidden statement.
                Assert.False(CBool(Invoke(validator, "DoVal")))
                Assert.Equal("Other", Invoke(validator, "GetStatus").ToString())

                ' The image's signature and sections pass up to its last one, "done", whose allowed names are hidden.
                Dim imageJob As Object = Nothing
                validator = Validate(image, imageJob)
                Assert.False(CBool(Invoke(validator, "DoVal")))
                Assert.Equal("Input", Invoke(validator, "GetStatus").ToString())
                Assert.Equal(image, Invoke(validator, "GetErrorMessage"))
                Assert.Equal("EvfStream", Invoke(imageJob, "GetSourceType").ToString())

                ' The job's search can't be made: the name of its text encoding is hidden.
                Dim encoding As Exception = Assert.ThrowsAny(Of Exception)(Sub() NewOf("DrameVel.HistoryExtractor", Nothing, Nothing))
                Assert.Contains(Hidden(-1982291363), encoding.InnerException.Message)
                form.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub MissingSourceIsRefused()
        Dim job As Object = Nothing
        Dim validator As Object = Validate(Path.Combine(_folder, "gone.bin"), job)
        Assert.False(CBool(Invoke(validator, "DoVal")))
        Assert.Equal("Input", Invoke(validator, "GetStatus").ToString())
        Assert.Equal(CStr(InvokeShared("DrameVel.ResourceStrings4", "GetResourceText04")), Invoke(validator, "GetErrorMessage"))
    End Sub

    ''' <summary>
    ''' The window's hold, go-on, stop and cancel calls reach the job's search. The search can't be
    ''' made here (its encoding's name is hidden), so it is made without its constructor, with a
    ''' worker that waits between chunks on its event as its own worker does; it searches nothing.
    ''' </summary>
    <Fact>
    Public Sub HoldGoOnStopAndCancel()
        Dim processor As Object = NewOf("DrameVel.ItemProcessor", Nothing, Nothing)
        Dim extractor As Object = FormatterServices.GetUninitializedObject(Program.GetType("DrameVel.HistoryExtractor"))
        Dim go As New Threading.ManualResetEvent(True)
        Dim ended As New Threading.ManualResetEvent(False)
        Dim worker As New BackgroundWorker With {.WorkerSupportsCancellation = True}
        AddHandler worker.DoWork, Sub()
                                      Do Until worker.CancellationPending
                                          go.WaitOne(10)
                                      Loop
                                      ended.Set()
                                  End Sub
        SetField(extractor, "ResetEvent", go)
        SetField(extractor, "BgrProcessing", worker)
        SetField(processor, "_extractor", extractor)
        worker.RunWorkerAsync()
        ' CloseSession holds the run through Resume, SuspendSession lets it go on through Pause.
        Invoke(processor, "Resume")
        Assert.Equal("Paused", Invoke(processor, "GetState").ToString())
        Assert.False(go.WaitOne(0))
        Invoke(processor, "Pause")
        Assert.Equal("Running", Invoke(processor, "GetState").ToString())
        Assert.True(go.WaitOne(0))
        ' Stop ends the search and keeps its hits.
        Invoke(processor, "Stop")
        Assert.True(CBool(Field(extractor, "CancelProcessing")))
        ' Suspend cancels the worker, and wakes it if it was held (Cancel).
        Invoke(processor, "Cancel")
        Assert.False(go.WaitOne(0))
        Invoke(processor, "Suspend")
        Assert.True(go.WaitOne(0))
        ' The worker ends only when it sees the cancel (the finished worker clears CancellationPending).
        Assert.True(ended.WaitOne(10000))
    End Sub

End Class
