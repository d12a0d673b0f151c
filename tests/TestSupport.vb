Imports MySql.Data.MySqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test databases on 127.0.0.1 (made by db/setup's account), the settings file beside the
''' program, and a run of the program's own main with the test's steps inside its message loop.
''' </summary>
Public Module TestSupport
    Public ReadOnly Property RepoDirectory As String
        Get
            Dim folder As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            Do Until File.Exists(Path.Combine(folder.FullName, "db", "schema.sql"))
                folder = folder.Parent
            Loop
            Return folder.FullName
        End Get
    End Property

    Public Function Connect(Optional database As String = "") As MySqlConnection
        Dim conn As New MySqlConnection("Server=127.0.0.1;User ID=promise;Password=promise;SslMode=None;AllowUserVariables=True;Database=" & database)
        conn.Open()
        Return conn
    End Function

    ''' <summary>A new database from db/schema.sql, with the given SQL run on it.</summary>
    Public Sub CreateDatabase(name As String, Optional seedSQL As String = "")
        Using conn As MySqlConnection = Connect()
            Exec(conn, "DROP DATABASE IF EXISTS `" & name & "`; CREATE DATABASE `" & name & "` CHARACTER SET utf8mb4; USE `" & name & "`;")
            Dim script As New MySqlScript(conn, File.ReadAllText(Path.Combine(RepoDirectory, "db", "schema.sql")) & seedSQL)
            script.Execute()
        End Using
    End Sub

    Public Sub Exec(conn As MySqlConnection, sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Exec(database As String, sql As String)
        Using conn As MySqlConnection = Connect(database)
            Exec(conn, sql)
        End Using
    End Sub

    Public Function Query(database As String, sql As String) As DataTable
        Using conn As MySqlConnection = Connect(database)
            Dim dt As New DataTable()
            Using adapter As New MySqlDataAdapter(sql, conn)
                adapter.Fill(dt)
            End Using
            Return dt
        End Using
    End Function

    Public Function Scalar(database As String, sql As String) As Object
        Dim dt As DataTable = Query(database, sql)
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0))
    End Function

    ''' <summary>
    ''' Two regions of three shops: region 1 (shops 1, 2) served by database db1, region 2
    ''' (shops 3, 4) by db2, region 3 (shop 5) by db3. Shops 1 and 3 have a product group,
    ''' department, product and price each; there are staff and members.
    ''' </summary>
    Public Function RegionSeed(db1 As String, db2 As String, Optional db3 As String = "nodb") As String
        Return $"
INSERT INTO ProductLevel (ProductLevelID, ProductLevelCode, ProductLevelName, IsShop) VALUES
 (1, 'S1', 'Shop One', 1), (2, 'S2', 'Shop Two', 1), (3, 'S3', 'Shop Three', 1), (4, 'S4', 'Shop Four', 1), (5, 'S5', 'Shop Five', 1);
INSERT INTO CompanyProfile (CompanyID, CompanyName) VALUES (1, 'Company One'), (3, 'Company Three');
INSERT INTO ProductRegion (ProductLevelID, RegionID, RegionName, AutoSend, IPAddress, DatabaseName) VALUES
 (1, 1, 'North', 1, '127.0.0.1', '{db1}'), (2, 1, 'North', 1, '127.0.0.1', '{db1}'),
 (3, 2, 'South', 1, '127.0.0.1', '{db2}'), (4, 2, 'South', 1, '127.0.0.1', '{db2}'), (5, 3, 'East', 0, '127.0.0.1', '{db3}');
INSERT INTO ProductType (ProductTypeID, ProductTypeName, ComponentLevel) VALUES (0, 'Normal', 0);
INSERT INTO ProductGroup (ProductGroupID, ProductLevelID, ProductGroupCode, ProductGroupName, UpdateDate) VALUES
 (10, 1, 'G1', 'Drinks', NOW() - INTERVAL 3 DAY), (30, 3, 'G3', 'Food', NOW() - INTERVAL 3 DAY);
INSERT INTO ProductDept (ProductDeptID, ProductGroupID, ProductDeptCode, ProductDeptName, UpdateDate) VALUES
 (11, 10, 'D1', 'Tea', NOW() - INTERVAL 3 DAY), (31, 30, 'D3', 'Rice', NOW() - INTERVAL 3 DAY);
INSERT INTO Products (ProductID, ProductDeptID, ProductCode, ProductName, UpdateDate) VALUES
 (100, 11, 'P100', 'Green Tea', NOW() - INTERVAL 3 DAY), (101, 11, 'P101', 'Black Tea', NOW() - INTERVAL 3 DAY),
 (300, 31, 'P300', 'Fried Rice', NOW() - INTERVAL 3 DAY);
INSERT INTO ProductPrice (ProductPriceID, ProductID, ProductPrice, UpdateDate) VALUES
 (1000, 100, 25, NOW() - INTERVAL 3 DAY), (3000, 300, 60, NOW() - INTERVAL 3 DAY);
INSERT INTO Staffs (StaffID, StaffCode, StaffFirstName, UpdateDate) VALUES (7, 'ST7', 'Anong', NOW() - INTERVAL 3 DAY);
INSERT INTO Members (MemberID, MemberCode, MemberFirstName, UpdateDate) VALUES (50, 'M50', 'Somchai', NOW() - INTERVAL 3 DAY);
"
    End Function

    ''' <summary>A settings file for a region database, as the start command writes it.</summary>
    Public Function SettingsXml(database As String, exchangeDirectory As String, Optional regionID As Integer = 1, Optional extra As String = "") As String
        Return $"<?xml version=""1.0"" encoding=""utf-8""?>
<profile>
  <section name=""FrontDataSetting"">
    <entry name=""IPAddress"">127.0.0.1</entry>
    <entry name=""DBName"">{database}</entry>
    <entry name=""ComputerID"">1</entry>
  </section>
  <section name=""ManageDataSetting"">
    <entry name=""RegionID"">{regionID}</entry>
    <entry name=""ExchangeDirectory"">{exchangeDirectory}</entry>
    {extra}
  </section>
</profile>"
    End Function

    Public ReadOnly Property SettingsPath As String
        Get
            Return Path.Combine(Application.StartupPath, "pRoMiSeManageDataSetting.xml")
        End Get
    End Property

    Public Function NewExchangeDirectory() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "promise-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder & Path.DirectorySeparatorChar
    End Function

    ''' <summary>The answer given to the file and folder dialogs the program opens.</summary>
    Public DialogAnswer As DialogResult = DialogResult.OK

    ''' <summary>Texts of the message boxes closed while the program ran.</summary>
    Public ReadOnly MessageTexts As New List(Of String)

    ''' <summary>
    ''' Writes the settings file, runs the program's main and, once its main window is up, runs the
    ''' steps inside the program's message loop; then closes the window. Message boxes are
    ''' answered with their default button and their texts kept in MessageTexts.
    ''' </summary>
    Public Sub RunProgram(settings As String, steps As Action(Of frmMainManageData))
        File.WriteAllText(SettingsPath, settings)
        MessageTexts.Clear()
        mainManageData = Nothing
        Dim failure As Exception = Nothing
        Dim started As Boolean = False
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub() CloseMessageBoxes()
        closer.Start()
        Dim ticker As New Timer With {.Interval = 100}
        AddHandler ticker.Tick, Sub()
                                    If started OrElse mainManageData Is Nothing OrElse Not mainManageData.Visible Then Return
                                    started = True
                                    Try
                                        steps(mainManageData)
                                    Catch ex As Exception
                                        failure = ex
                                    End Try
                                    mainManageData.Close()
                                End Sub
        ticker.Start()
        ManageMainModule.main()
        ticker.Dispose()
        closer.Dispose()
        If failure IsNot Nothing Then Throw New Exception("Step failed: " & failure.Message, failure)
    End Sub

    Public Sub CloseMessageBoxes()
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
            If form.GetType().Name.Contains("MessageBox") Then
                Dim textField = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                MessageTexts.Add(form.Text & ": " & If(textField Is Nothing, "", CStr(textField.GetValue(form))))
                form.DialogResult = DialogResult.OK
            ElseIf form.GetType().Name = "DialogForm" Then
                Dim openButton As Button = AllControls(form).OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open")
                If DialogAnswer = DialogResult.OK AndAlso openButton IsNot Nothing Then openButton.PerformClick() Else form.DialogResult = DialogAnswer
            End If
        Next
    End Sub

    ''' <summary>Clicks a button of the main window's toolbar.</summary>
    Public Sub ClickToolbar(main As frmMainManageData, button As ToolBarButton)
        main.GetType().GetMethod("tlbManageData_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(main, {main.tlbManageData, New ToolBarButtonClickEventArgs(button)})
    End Sub

    Public Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Lets the program's message loop run while a modal step waits.</summary>
    Public Sub Pump(Optional times As Integer = 5)
        For i As Integer = 1 To times
            Application.DoEvents()
        Next
    End Sub
End Module
