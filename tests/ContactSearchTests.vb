Imports Microsoft.Office.Interop.Outlook

''' <summary>
''' Runs the contact search through Application as the add-in calls it, on SQLite files made from the
''' example's contacts.sql.
''' </summary>
Public Class ContactSearchTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own database file, named by a new GUID in the temp folder, so no test
    ''' sees another's contacts and Dispose can delete the file.
    ''' </summary>
    Private ReadOnly strDatabase As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".db")
    ''' <summary>
    ''' WithEvents lets oApplication_AdvancedSearchComplete queue every completed search in
    ''' oCompleted, where WaitForSearch takes them in the order they arrived.
    ''' </summary>
    Private WithEvents oApplication As New Application()
    Private ReadOnly oCompleted As New List(Of Search)
    ''' <summary>
    ''' A search that takes about a second before its first row.
    ''' </summary>
    Private Const strSlow As String = "WITH RECURSIVE n(x) AS (SELECT 1 UNION ALL SELECT x + 1 FROM n WHERE x < 3000000) SELECT Contacts.* FROM Contacts, (SELECT COUNT(*) FROM n)"

    Public Sub New()
        ' sqlite3 creates the file from contacts.sql before the connection string names it. The
        ' OleDbConnection here reads only Data Source from that string, so the Provider key has no
        ' effect.
        RunSql(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "contacts.sql")))
        oApplication.DummyConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDatabase
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(strDatabase)
    End Sub

    <Fact>
    Public Sub NumberedSearchRaisesCompleteWithTheContacts()
        ' A numbered tag such as "Name|1" yields ContactItem objects, one per row, in the ORDER BY
        ' order.
        oApplication.AdvancedSearch(Filter:="SELECT * FROM Contacts ORDER BY EntryID", Tag:="Name|1")
        Dim aContacts As ContactItem() = CType(WaitForSearch().Results, Collection).Cast(Of ContactItem)().ToArray()

        Assert.Equal({"Huber, Anna", "Huber, Franz", "Reisebüro Sonne", "Berger, Anna"}, aContacts.Select(Function(c) c.LastNameAndFirstName))
        Assert.Equal(New Date(1980, 5, 17), aContacts(0).Birthday)
        ' The second contact has no birthday in the data, and the test expects Date.MinValue for
        ' it rather than an error.
        Assert.Equal(Date.MinValue, aContacts(1).Birthday)
        Assert.Equal({4, 2, 11, 0}, aContacts.Select(Function(c) c.NumberOfReservations))

        ' After the column is dropped, the same search must still return all four rows, with
        ' NumberOfReservations at 0 for each.
        RunSql("ALTER TABLE Contacts DROP COLUMN NumberOfReservations")
        oApplication.AdvancedSearch(Filter:="SELECT * FROM Contacts ORDER BY EntryID", Tag:="Name|2")
        Dim oSearch As Search = WaitForSearch()
        Assert.Equal(4, oSearch.Results.Count)
        Assert.All(CType(oSearch.Results, Collection).Cast(Of ContactItem)(), Sub(c) Assert.Equal(0, c.NumberOfReservations))
    End Sub

    <Fact>
    Public Sub CountTagGivesTheFirstColumnOfTheFirstRow()
        ' A count tag yields only the first column of the first row. The 99 in the second column
        ' shows that the rest is ignored.
        oApplication.AdvancedSearch(Filter:="SELECT COUNT(*), 99 FROM Contacts WHERE FirstName = 'Anna'", Tag:="FamilyFirstName")

        Dim oResults As Collection = WaitForSearch().Results
        Assert.Equal(1, oResults.Count)
        ' The result is 2 because two contacts are named Anna ("Huber, Anna" and "Berger, Anna").
        ' It is a Long because SQLite returns COUNT(*) as a 64-bit integer. Collection is indexed
        ' from 1.
        Assert.Equal(2L, oResults(1))
    End Sub

    <Fact>
    Public Sub SearchWithALowerNumberThanTheRunningOneComesBackAtOnce()
        ' strSlow takes about a second, so search 5 is still running when the next search starts.
        oApplication.AdvancedSearch(Filter:=strSlow, Tag:="Name|5")

        ' A lower number than the running search gets back a Search with Results Nothing at once.
        ' The running search goes on, and it alone completes next.
        Dim oStale As Search = oApplication.AdvancedSearch(Filter:="SELECT * FROM Contacts", Tag:="Name|3")
        Assert.True(oApplication.oBGW2.IsBusy)
        Assert.Null(oStale.Results)

        Assert.Equal("Name|5", WaitForSearch().Tag)
    End Sub

    <Fact>
    Public Sub SearchWithAHigherNumberCancelsTheRunningOne()
        oApplication.AdvancedSearch(Filter:=strSlow, Tag:="Name|5")
        ' A higher number cancels search 5. Its completion arrives first and carries Nothing.
        ' Search 6 follows with the four contacts.
        oApplication.AdvancedSearch(Filter:="SELECT * FROM Contacts", Tag:="Name|6")

        Assert.Null(WaitForSearch())
        Dim oSearch As Search = WaitForSearch()
        Assert.Equal("Name|6", oSearch.Tag)
        Assert.Equal(4, oSearch.Results.Count)
    End Sub

    <Fact>
    Public Sub GetContactDBLeavesTheCallersConnectionOpen()
        ' The same open connection is passed to two calls. The second call returns four contacts
        ' only if the first call left the connection open.
        Using oConnection As New System.Data.OleDb.OleDbConnection(oApplication.DummyConnectionString)
            oConnection.Open()
            For i As Integer = 1 To 2
                Dim oSearch As Search = oApplication.GetContactDB(New Search With {.Filter = "SELECT * FROM Contacts", .Tag = "Name|1"}, oConnection)
                Assert.Equal(4, oSearch.Results.Count)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub GetContactDBGivesNothingForAMissingDatabaseOrWrongSql()
        ' An unknown table, or a column list that lacks the contact fields, gives Nothing rather
        ' than an exception.
        Assert.Null(oApplication.GetContactDB(New Search With {.Filter = "SELECT * FROM Kontakte", .Tag = "Name|1"}))
        Assert.Null(oApplication.GetContactDB(New Search With {.Filter = "SELECT LastName FROM Contacts", .Tag = "Name|1"}))

        ' OleDbConnection sets FailIfMissing, so a missing file fails to open instead of being
        ' created. The test checks this at the end.
        oApplication.DummyConnectionString = "Data Source=" & strDatabase & ".fehlt"
        Assert.Null(oApplication.GetContactDB(New Search With {.Filter = "SELECT * FROM Contacts", .Tag = "Name|1"}))
        Assert.False(File.Exists(strDatabase & ".fehlt"))
    End Sub

    Private Sub oApplication_AdvancedSearchComplete(ByVal SearchObject As Search) Handles oApplication.AdvancedSearchComplete
        SyncLock oCompleted
            oCompleted.Add(SearchObject)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Waits for the next AdvancedSearchComplete, letting a form's message loop, if the thread has
    ''' one, deliver it.
    ''' </summary>
    Private Function WaitForSearch() As Search
        ' If the 60 seconds pass with nothing queued, oCompleted(0) throws, and the test fails
        ' there.
        Dim dtUntil As Date = Now.AddSeconds(60)
        Do While oCompleted.Count = 0 AndAlso Now < dtUntil
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        SyncLock oCompleted
            WaitForSearch = oCompleted(0)
            oCompleted.RemoveAt(0)
        End SyncLock
    End Function

    ''' <summary>
    ''' Runs the SQL on the test's database with Debian's sqlite3, which makes the file where there is
    ''' none.
    ''' </summary>
    Private Sub RunSql(ByVal strSql As String)
        ' The database path is quoted so that spaces survive. Closing standard input gives sqlite3
        ' end of input, so it runs the SQL and exits. Exit code 0 means the SQL succeeded.
        Using oSqlite As Process = Process.Start(New ProcessStartInfo("sqlite3", """" & strDatabase & """") With {.UseShellExecute = False, .RedirectStandardInput = True})
            oSqlite.StandardInput.Write(strSql)
            oSqlite.StandardInput.Close()
            oSqlite.WaitForExit()
            Assert.Equal(0, oSqlite.ExitCode)
        End Using
    End Sub
End Class
