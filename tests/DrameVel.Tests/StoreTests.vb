''' <summary>
''' The case store one level below the main window: the store's own job statements, the hits
''' database, and the recent list and settings kept in the settings file. Statements the program
''' hides (see the README) are shown reached: SQLite names the hidden text it was given.
''' </summary>
Public Class StoreTests

    Private Shared Sub StopsAt(id As Integer, work As Action)
        Assert.Contains(Hidden(id), Assert.ThrowsAny(Of Exception)(work).Message)
    End Sub

    ''' <summary>P2-P7 in the store: schema set-up, insert, find, update, reorder and delete each reach their hidden statement.</summary>
    <Fact>
    Public Sub CaseStoreJobsReachTheirStatements()
        Dim caseFile As String = TempFile(".case")
        Try
            Dim store As Object = OpenStore(caseFile)
            Dim job As Object = NewOf("DrameVel.JobContext")
            Invoke(job, "SetDuration", 5L)
            StopsAt(-1982332216, Sub() Invoke(store, "SetUpDatabase"))
            StopsAt(-1982325712, Sub() Invoke(store, "Insert", job))
            Assert.Equal(0L, Invoke(store, "GetPosition"))
            StopsAt(-1982325768, Sub() Invoke(store, "Find", 5L))
            StopsAt(-1982326471, Sub() Invoke(store, "Update", job))
            StopsAt(-1982326280, Sub() Invoke(store, "DeleteRange", New List(Of Long) From {5L, 2L}))
            StopsAt(-1982326168, Sub() Invoke(store, "Delete", 5L))
            ' Every failed write rolled its transaction back, so the connection is free again.
            Invoke(store, "Dispose")
            Assert.True(File.Exists(caseFile))
        Finally
            File.Delete(caseFile)
        End Try
    End Sub

    ''' <summary>P8's hits database: the file is opened, then the hidden schema statement stops it with the program's DatabaseException.</summary>
    <Fact>
    Public Sub HitsDatabaseStopsAtItsSchema()
        Dim hitsFile As String = TempFile(".db")
        Try
            Dim failure As Exception = Assert.ThrowsAny(Of Exception)(Sub() NewOf("DrameVel.ManagedDatabaseReader", hitsFile))
            failure = failure.InnerException
            Assert.Equal("DrameVel.DatabaseException", failure.GetType().FullName)
            Assert.Equal(Hidden(-1982328498), failure.Message)
            Assert.Contains(Hidden(-1982324862), failure.InnerException.Message)
            Assert.True(File.Exists(hitsFile))
        Finally
            File.Delete(hitsFile)
        End Try
    End Sub

    ''' <summary>The recent list keeps the seven newest paths, a reopened one newest, long ones shortened, across a reload.</summary>
    <Fact>
    Public Sub RecentListIsKeptAcrossAReload()
        Dim paths As List(Of String) = Enumerable.Range(1, 8).Select(Function(i) "/cases/" & Guid.NewGuid().ToString("N") & "/" & i & ".case").ToList()
        paths(7) = "/cases/" & New String("d"c, 80) & "/deep/8.case"
        Dim recent As Object = NewOf("DrameVel.RecentHistory")
        paths.ForEach(Sub(p) Invoke(recent, "AddRecent", p))
        Invoke(recent, "AddRecent", paths(3))
        Dim reloaded As Object = NewOf("DrameVel.RecentHistory")
        Assert.Equal(7, Invoke(reloaded, "GetDisplayCount"))
        Assert.Equal(paths(3), Invoke(reloaded, "GetDisplayValue", 0))
        Assert.Equal("/cases/.../deep/8.case", Invoke(reloaded, "GetDisplayValue", 1))
        Assert.Equal(paths(7), Invoke(reloaded, "GetRecentValueFor", "&2 /cases/.../deep/8.case"))
        Assert.Equal(paths(1), Invoke(reloaded, "GetDisplayValue", 6))
        Assert.Equal(String.Empty, Invoke(reloaded, "GetRecentValueFor", paths(0)))
    End Sub

    ''' <summary>Every user setting written is read back by a new instance (the settings file is restored after).</summary>
    <Fact>
    Public Sub UserSettingsAreKeptAcrossAReload()
        Dim values As New Dictionary(Of String, Object) From {
            {"Enabled", False}, {"BufferSize", 64}, {"OutputFolder", "/out"}, {"RetryCount", 2}, {"LogFolder", "/log"}, {"CacheFolder", "/cache"},
            {"ExportFolder", "/export"}, {"TempFolder", "/temp"}, {"Mode", [Enum].Parse(Program.GetType("DrameVel.BuildMode"), "Debug")}, {"AutoSave", False}, {"ProfileName", "Dark"}}
        Dim settings As Object = NewOf("DrameVel.UserSettings")
        Dim before As Dictionary(Of String, Object) = values.Keys.ToDictionary(Function(name) name, Function(name) Invoke(settings, "Get" & name))
        Try
            For Each pair In values
                Invoke(settings, "Set" & pair.Key, pair.Value)
            Next
            Dim reloaded As Object = NewOf("DrameVel.UserSettings")
            Assert.Equal(values.Values.Select(Function(value) CStr(value)), values.Keys.Select(Function(name) CStr(Invoke(reloaded, "Get" & name))))
        Finally
            For Each pair In before
                Invoke(settings, "Set" & pair.Key, pair.Value)
            Next
        End Try
    End Sub

End Class
