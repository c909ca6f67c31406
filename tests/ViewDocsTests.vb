''' <summary>
''' Tests of the View Documents screen, run against the MySQL database named by DMTEST_DSN. Before
''' each test, the constructor empties the branch, user-branch and document tables, adds three
''' branches and makes a new temporary startup folder with a parameters subfolder. Each test adds
''' rows through the Session helpers, opens the screen with Start as the menu program would, clicks
''' its buttons and checks the grid, the branch list, the saved date files or how many message boxes
''' appeared. Dispose closes every open screen once the test ends.
''' </summary>
Public Class ViewDocsTests
    Implements IDisposable

    Public Sub New()
        ' The tables are emptied first so that rows left by an earlier test cannot show up in this
        ' test's grid or branch list.
        For Each tbl In {"adbranches", "aduserbrans", "DMMast"}
            Exec("delete from " & tbl)
        Next
        ' Each Object array goes whole into Exec's ParamArray, giving @p0 as the branch code and
        ' @p1 as its description.
        For Each bran In {New Object() {1, "Main"}, New Object() {2, "East"}, New Object() {12, "North"}}
            Exec("insert into adbranches (brancode, brandesc) values (@p0, @p1)", bran)
        Next
        ' A random folder for each test keeps one test's saved datefm.txt and dateto.txt from
        ' setting another test's starting date range.
        sStartupPath = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(sStartupPath & "/parameters")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each frm In Application.OpenForms.OfType(Of DMViewDocs).ToList
            frm.Close()
        Next
    End Sub

    <Fact>
    Public Sub StartOpensTheScreenForTheSession()
        UserBran("u1", 1) : UserBran("u1", 2) : UserBran("u2", 12)
        File.WriteAllText(sStartupPath & "/parameters/datefm.txt", "2026-01-05")
        File.WriteAllText(sStartupPath & "/parameters/dateto.txt", "2026-02-10")
        ' User u1 belongs to branches 1 and 2, and the session branch is 2. The test expects
        ' branch 2 listed first and checked alone, with both dates read from the files written
        ' above.
        Dim frm = Start("u1", "U", 2, "0001")
        Assert.Equal("View Documents @ Test Co (u1) Rel. 1.0.0.0", frm.Text)
        Assert.Equal({"2 - East", "1 - Main"}, frm.BranchList.Items.Cast(Of String))
        Assert.Equal({"2 - East"}, Checked(frm))
        Assert.True(frm.BranchList.Visible And frm.cmdPrnt.Visible)
        Assert.Equal(#1/5/2026#, frm.datefm.Value.Date)
        Assert.Equal(#2/10/2026#, frm.dateto.Value.Date)

        ' A user of one branch: the list is hidden but checked; without the fourth flag, no Print.
        frm = Start("u2", "U", 12, "111")
        Assert.False(frm.BranchList.Visible Or frm.cmdPrnt.Visible)
        Assert.Equal({"12 - North"}, Checked(frm))

        ' "S" and "A" users see every branch.
        Assert.Equal(3, Start("admin", "A", 1, "1111").BranchList.Items.Count)
    End Sub

    <Fact>
    Public Sub ShowReportListsTheCheckedBranchesWithinTheRange()
        UserBran("u1", 1) : UserBran("u1", 12)
        ' Only A1 and A2 are uncancelled branch 12 documents dated 1 to 10 December. X1 is
        ' cancelled, X2 falls before the range and X3 after it.
        Doc(12, "A2", #12/10/2026#) : Doc(12, "A1", #12/2/2026#) : Doc(1, "B1", #12/3/2026#)
        Doc(12, "X1", #12/4/2026#, "", 1) : Doc(12, "X2", #11/30/2026#) : Doc(12, "X3", #12/11/2026#)
        Dim frm = Start("u1", "U", 12, "1111")
        frm.datefm.Value = #12/1/2026# : frm.dateto.Value = #12/10/2026#

        ' Branch 12 checked: not branch 1's documents, nor the cancelled or out-of-range ones.
        frm.cmdShowReport.PerformClick()
        Assert.Equal({"A1", "A2"}, Column(frm, "vochno"))
        Assert.Equal({1.0, 2.0}, Column(frm, "tranno"))
        Assert.Equal("2", frm.tcount.Text)
        Assert.Equal("2026-12-01", File.ReadAllText(sStartupPath & "/parameters/datefm.txt"))
        Assert.Equal("2026-12-10", File.ReadAllText(sStartupPath & "/parameters/dateto.txt"))

        frm.BranchList.SetItemChecked(0, True)
        frm.cmdShowReport.PerformClick()
        ' Checking item 0 adds branch 1's B1, and the expected rows run in date order across
        ' branches: 2, 3 and 10 December.
        Assert.Equal({"A1", "B1", "A2"}, Column(frm, "vochno"))

        frm.BranchList.SetItemChecked(0, False) : frm.BranchList.SetItemChecked(1, False)
        ' With no branch checked, Show Report must show exactly one message box.
        Assert.Equal(1, Messages(Sub() frm.cmdShowReport.PerformClick()))
    End Sub

    <Fact>
    Public Sub ShowReportResetsAStartBeyondTheLookBackLimit()
        Doc(1, "T1", Today)
        ' The look-back limit is 10 days, so a start 20 days back is expected to give one message.
        ' The start resets to today minus 9, the end to today plus 21, and the grid stays empty
        ' until a second click.
        Dim frm = Start("admin", "S", 1, "1111", 10)
        frm.datefm.Value = Today.AddDays(-20)
        Assert.Equal(1, Messages(Sub() frm.cmdShowReport.PerformClick()))
        Assert.Equal(Today.AddDays(-9), frm.datefm.Value.Date)
        Assert.Equal(Today.AddDays(21), frm.dateto.Value.Date)
        Assert.Empty(Column(frm, "vochno"))

        Assert.Equal(0, Messages(Sub() frm.cmdShowReport.PerformClick()))
        Assert.Equal({"T1"}, Column(frm, "vochno"))
    End Sub

    <Fact>
    Public Sub SelectAllChecksEveryBranchAndSelectDefaultTheUsersOwn()
        Dim frm = Start("admin", "S", 12, "1111")
        frm.BranAll.PerformClick()
        Assert.Equal(3, Checked(frm).Count)
        frm.BranDefault.PerformClick()
        Assert.Equal({"12 - North"}, Checked(frm))
    End Sub

    <Fact>
    Public Sub DoubleClickOpensTheRowsFile()
        Dim opened = Environment.GetEnvironmentVariable("DMTEST_OPENED")
        Dim docfile = sStartupPath & "/A1.pdf"
        File.WriteAllText(docfile, "%PDF")
        Doc(1, "A1", Today, docfile) : Doc(1, "A2", Today, sStartupPath & "/gone.pdf")
        Dim frm = Start("admin", "S", 1, "1111")
        frm.cmdShowReport.PerformClick()

        ' Clicking the header opens nothing. Row 1 points to a missing file and gives one message.
        ' Row 0 should write its path to the DMTEST_OPENED file, which the test checks every 100
        ' ms, up to 50 times.
        Assert.Equal(0, Messages(Sub() DoubleClick(frm, -1)))
        Assert.Equal(1, Messages(Sub() DoubleClick(frm, 1)))
        Assert.False(File.Exists(opened))
        DoubleClick(frm, 0)
        For n = 1 To 50
            If File.Exists(opened) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal({docfile}, File.ReadAllLines(opened))
    End Sub

    <Fact>
    Public Sub GetElementLooksForTheEndMarkerAfterTheStart()
        ' The end marker is searched for only after "<b>", so the earlier "</" after Main is
        ' skipped.
        Assert.Equal("East", GetElement("<a>Main</a><b>East</b>", "<b>", "</"))
    End Sub

    <Fact>
    Public Sub CloseClosesTheScreen()
        Dim frm = Start("admin", "S", 1, "1111")
        frm.cmdExt.PerformClick()
        Assert.True(frm.IsDisposed)
        Assert.Empty(Application.OpenForms.OfType(Of DMViewDocs))
    End Sub
End Class
