''' <summary>
''' Covers the Branch build's export to each terminal database. BranchSettings seeds pmd_br with
''' ComputerName rows and sets which computer the program runs as. RunBranch switches the shared
''' programType to Branch for a single run. Each terminal database is named by a row's DatabaseName
''' on the local server.
''' </summary>
Public Class TerminalTests
    Private Shared Function BranchSettings(computerID As Integer, terminalDatabases As String) As String
        CreateDatabase("pmd_br", RegionSeed("pmd_br", "pmd_br2") &
                       "INSERT INTO ComputerName (ComputerID, ComputerName, ProductLevelID, IPAddress, DatabaseName) VALUES " & terminalDatabases & ";")
        ' If SettingsXml does not write the ComputerID entry in exactly this form, the Replace
        ' changes nothing and the run stays as computer 1.
        Return SettingsXml("pmd_br", NewExchangeDirectory()).Replace("<entry name=""ComputerID"">1</entry>", "<entry name=""ComputerID"">" & computerID & "</entry>")
    End Function

    ''' <summary>Runs the program as the Branch build, with the steps given.</summary>
    Private Shared Sub RunBranch(settings As String, steps As Action(Of frmMainManageData))
        programType = ProgramFor.Branch
        Try
            RunProgram(settings, steps)
        Finally
            programType = ProgramFor.HeadQuarter
        End Try
    End Sub

    <Fact>
    Public Sub ToTerminalFillsEachTerminalDatabaseOfTheShops()
        CreateDatabase("pmd_t1")
        CreateDatabase("pmd_t2")
        Dim title As String = Nothing, toTerminal As Boolean, createSQL As Boolean = True
        ' Terminal 13 is at another level and has no database name.
        RunBranch(BranchSettings(1, "(11, 'POS11', 1, '127.0.0.1', 'pmd_t1'), (12, 'POS12', 1, '127.0.0.1', 'pmd_t2'), (13, 'POS13', 2, '127.0.0.1', '')"),
                  Sub(main)
                      title = main.Text
                      toTerminal = main.tbbExportToEachTerminal.Visible
                      createSQL = main.mniCreateSQLFileToRegion.Visible
                      ClickToolbar(main, main.tbbExportToEachTerminal)
                  End Sub)
        Assert.Equal("pRoMiSe Manage Data (Branch)", title)
        Assert.True(toTerminal)
        Assert.False(createSQL)
        For Each terminal In {"pmd_t1", "pmd_t2"}
            Assert.Equal("100,101", Scalar(terminal, "Select Group_Concat(ProductID Order by ProductID) From Products").ToString())
            Assert.Equal(1L, CLng(Scalar(terminal, "Select Count(*) From Staffs")))
            Assert.Equal("Shop One", Scalar(terminal, "Select ProductLevelName From ProductLevel"))
        Next
    End Sub

    <Fact>
    Public Sub AMissingTerminalDatabaseDoesNotStopTheOthers()
        CreateDatabase("pmd_t1")
        ' pmd_t9 must not exist, so the first terminal fails, yet pmd_t1 after it still receives
        ' its two products.
        Exec("", "DROP DATABASE IF EXISTS pmd_t9")
        Dim exchange As String = NewExchangeDirectory()
        Dim engine = ImportTests.Engine("pmd_br", exchange)
        BranchSettings(1, "(11, 'POS11', 1, '127.0.0.1', 'pmd_t9'), (12, 'POS12', 1, '127.0.0.1', 'pmd_t1')")
        Using conn = Connect("pmd_br")
            ' The call returns False because one terminal failed, and the missing database's name
            ' is written to ErrorLog.txt in the exchange folder.
            Assert.False(engine.ExportConfigTableToEachTerminal(conn, 1))
        End Using
        Assert.Equal(2L, CLng(Scalar("pmd_t1", "Select Count(*) From Products")))
        Assert.Contains("pmd_t9", File.ReadAllText(Path.Combine(exchange, "ErrorLog.txt")))
    End Sub

    <Theory>
    <InlineData(11, "(11, 'POS11', 1, '127.0.0.1', 'pmd_t1')")>
    <InlineData(1, "(11, 'POS11', 3, '127.0.0.1', 'pmd_t1'), (12, 'POS12', 1, '127.0.0.1', '')")>
    Public Sub ToTerminalIsHiddenOnATerminalOrWithoutTerminalDatabases(computerID As Integer, terminals As String)
        Dim toTerminal As Boolean = True
        RunBranch(BranchSettings(computerID, terminals), Sub(main) toTerminal = main.tbbExportToEachTerminal.Visible)
        Assert.False(toTerminal)
    End Sub
End Class
