''' <summary>
''' One level below the main window: the hits database, whose statements the program hides (see the
''' README), and the recent list kept in the settings file.
''' </summary>
Public Class StoreTests

    ''' <summary>The run's hits database: the file is opened, then the hidden schema statement stops it with the program's DatabaseException.</summary>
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

End Class
