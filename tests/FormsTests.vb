''' <summary>
''' Drives frmDB, frmGen and frmImport through their own controls.
''' </summary>
Public Class FormsTests

    ''' <summary>
    ''' Tail of an import line, placed after the title. {0} takes a category description and {1} a
    ''' year. The 10.5 in it is read back as the record's cost in
    ''' ImportAddsRecordsAndLooksUpCategories.
    ''' </summary>
    Private Const Fields As String = ",Director,Producer,Actors,{0},Studio,Stereo,PG,{1},120,10.5,20,Awards,1,Nominations,2,Remarks,Search,image.png"

    ''' <summary>
    ''' Starts the program and opens frmImport on an import file of these lines, written beside the
    ''' tests, with "," as the separator.
    ''' </summary>
    Private Function StartImport(ByVal ParamArray MyLines() As String) As frmImport
        ' A first start deletes the settings folder and every .sdf file, so each import test
        ' begins with an empty database.
        StartMain()
        Dim MyPath As String = Folder & "import.txt"
        File.WriteAllLines(MyPath, MyLines)
        Dim MyForm As New frmImport
        MyForm.Show()
        MyForm.txtInOut_Path.Text = MyPath
        MyForm.cboInOut_Seperator.Text = ","
        ' Clears the startup boxes and starts a fresh timer, so Shown then holds only the boxes
        ' the import buttons raise.
        Boxes.Start()
        Return MyForm
    End Function

    ''' <summary>
    ''' Three records: two Action (1990, 1991; cost 10, 21) and one Comedy (1990; cost 7).
    ''' </summary>
    Private Sub AddSamples()
        ' The two Action costs give the report an average of (10 + 21) / 2 = 15.5, which the
        ' report test expects to see as 16.
        AddRecord("A1", "Action", 1990, 10, 0)
        AddRecord("A2", "Action", 1991, 21, 0)
        AddRecord("C1", "Comedy", 1990, 7, 0)
    End Sub

    <Fact>
    Public Sub DatabaseFormShowsSizeRecordsAndPath()
        StartMain()
        AddSamples()
        Dim MyForm As New frmDB
        MyForm.Show()
        Assert.Equal("3", MyForm.lblDB_Records.Text)
        ' The label shows the file length in kilobytes rounded by CInt; for example, 20480 bytes
        ' gives "20K".
        Assert.Equal(CInt(New FileInfo(gvCurrentDatabase).Length / 1024) & "K", MyForm.lblDB_Size.Text)
        Assert.Equal(gvCurrentDatabase, MyForm.txtDB_Path.Text)
        MyForm.Close()
    End Sub

    <Fact>
    Public Sub CompactWithBackupKeepsACopyAndTheRecords()
        StartMain()
        AddSamples()
        Dim MyForm As New frmDB
        MyForm.Show()
        ' With backup ticked, compacting must leave bk_data.sdf beside the database and keep all
        ' three records, both in the file and on the label.
        MyForm.cbxDB_Backup.Checked = True
        Boxes.Start()
        MyForm.btnDB_Compact.PerformClick()
        Assert.Equal({"Database backed up and compacted successfully!"}, Boxes.Shown)
        Assert.True(File.Exists(Folder & "bk_data.sdf"))
        Assert.Equal(3, CInt(Scalar("Select Count(*) from tRecords")))
        Assert.Equal("3", MyForm.lblDB_Records.Text)
        MyForm.Close()
    End Sub

    <Fact>
    Public Sub DeleteAllAsksFirst()
        StartMain()
        AddSamples()
        Dim MyForm As New frmDB
        MyForm.Show()
        ' The first answer is No, so the confirmation box appears but the count stays 3. Only the
        ' second click, answered Yes, empties tRecords.
        Boxes.Start(DialogResult.No)
        MyForm.btnDB_Delete.PerformClick()
        Assert.Equal({"This action will delete all records." & Chr(13) & "Ok to continue?"}, Boxes.Shown)
        Assert.Equal("3", MyForm.lblDB_Records.Text)
        Boxes.Start(DialogResult.Yes)
        MyForm.btnDB_Delete.PerformClick()
        Assert.Equal("0", MyForm.lblDB_Records.Text)
        Assert.Equal(0, CInt(Scalar("Select Count(*) from tRecords")))
        MyForm.Close()
    End Sub

    <Fact>
    Public Sub ChangePathMovesTheDatabaseAndDefaultPathMovesItBack()
        StartMain()
        AddSamples()
        Dim MyPath As String = Folder & "moved/films.sdf"
        ' Recreates the target folder empty, so a films.sdf left by an earlier run cannot satisfy
        ' the asserts.
        If Directory.Exists(Folder & "moved") Then Directory.Delete(Folder & "moved", True)
        Directory.CreateDirectory(Folder & "moved")
        Dim MyForm As New frmDB
        MyForm.Show()
        ' The path answers the file dialog raised by btnDB_Path. The asserts then show the file
        ' was moved, not copied, because data.sdf is gone.
        Boxes.Start(MyPath)
        MyForm.btnDB_Path.PerformClick()
        Assert.False(File.Exists(Folder & "data.sdf"))
        Assert.True(File.Exists(MyPath))
        Assert.Equal(MyPath, gvCurrentDatabase)
        MyForm.Close()

        ' A restart that keeps the settings must reopen the moved file; btnDB_Default, confirmed
        ' with Yes, then moves it back to data.sdf.
        StartMain(False)
        Assert.Equal(MyPath, gvCurrentDatabase)
        MyForm = New frmDB
        MyForm.Show()
        Assert.Equal("3", MyForm.lblDB_Records.Text)
        Boxes.Start(DialogResult.Yes)
        MyForm.btnDB_Default.PerformClick()
        Assert.False(File.Exists(MyPath))
        Assert.True(File.Exists(Folder & "data.sdf"))
        Assert.Equal(Folder & "data.sdf", gvCurrentDatabase)
        MyForm.Close()
    End Sub

    <Fact>
    Public Sub ReportCountsAndAveragesByCategory()
        StartMain()
        AddSamples()
        ' This cost is above the Integer maximum of 2147483647. The report must still average it
        ' as 3000000000 rather than overflow.
        AddRecord("D1", "Drama", 1992, 3000000000.0, 0)
        Dim MyForm As New frmGen
        MyForm.Show()
        ' Calculation combos are set by item text, while field combos are set by position in
        ' gvField, so those combos list the fields in gvField order.
        MyForm.cboGen_Cal1.SelectedIndex = MyForm.cboGen_Cal1.Items.IndexOf("Count")
        MyForm.cboGen_Ser1.SelectedIndex = Array.IndexOf(gvField, "Title")
        MyForm.cboGen_Cal2.SelectedIndex = MyForm.cboGen_Cal2.Items.IndexOf("Avg")
        MyForm.cboGen_Ser2.SelectedIndex = Array.IndexOf(gvField, "Cost")
        MyForm.cboGen_Grp.SelectedIndex = Array.IndexOf(gvField, "Category")
        MyForm.btnGen_Run.PerformClick()
        ' Flattens each list row into its subitem texts joined by "|", so a whole row can be
        ' compared as one string.
        Dim MyRows = MyForm.lvwGen.Items.Cast(Of ListViewItem)().Select(Function(r) String.Join("|", r.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToList()
        ' The report holds ten rows, lettered from A, even though only three categories have
        ' records; the groups fill the first rows in order.
        Assert.Equal(10, MyRows.Count)
        ' Action: Count of titles is 2 and Avg of cost is 15.5, shown as 16; each of Comedy and
        ' Drama has a single record, so its average equals its cost.
        Assert.Equal({"A|Action|2|16", "B|Comedy|1|7", "C|Drama|1|3000000000"}, MyRows.Take(3))
        MyForm.Close()
    End Sub

    <Fact>
    Public Sub ReportGroupsByYear()
        StartMain()
        AddSamples()
        Dim MyForm As New frmGen
        MyForm.Show()
        MyForm.cboGen_Cal1.SelectedIndex = MyForm.cboGen_Cal1.Items.IndexOf("Count")
        MyForm.cboGen_Ser1.SelectedIndex = Array.IndexOf(gvField, "Title")
        MyForm.cboGen_Cal2.SelectedIndex = 0
        MyForm.cboGen_Grp.SelectedIndex = Array.IndexOf(gvField, "Year")
        MyForm.btnGen_Run.PerformClick()
        ' Year 1990 groups A1 and C1, giving a count of 2, while 1991 holds only A2.
        Assert.Equal({"1990", "2"}, {MyForm.lvwGen.Items(0).SubItems(1).Text, MyForm.lvwGen.Items(0).SubItems(2).Text})
        Assert.Equal({"1991", "1"}, {MyForm.lvwGen.Items(1).SubItems(1).Text, MyForm.lvwGen.Items(1).SubItems(2).Text})
        MyForm.Close()
    End Sub

    <Fact>
    Public Sub ReportExportWritesHeaderAndRowsAToJ()
        StartMain()
        AddSamples()
        Dim MyPath As String = Folder & "report.txt"
        If File.Exists(MyPath) Then File.Delete(MyPath)
        Dim MyForm As New frmGen
        MyForm.Show()
        MyForm.cboGen_Grp.SelectedIndex = Array.IndexOf(gvField, "Category")
        MyForm.btnGen_Run.PerformClick()
        ' The path answers the save dialog. The file gets a title line and then one comma-joined
        ' line per report row, each ending in a comma, so 1 + 10 = 11 lines from A to J.
        Boxes.Start(MyPath)
        MyForm.btnGen_Export.PerformClick()
        Assert.Equal({"File exported successfully!"}, Boxes.Shown)
        Dim MyLines() As String = File.ReadAllLines(MyPath)
        Assert.Equal(11, MyLines.Length)
        Assert.Equal("Selnorex Movies Statistic Report", MyLines(0))
        Assert.Equal({"A,Action,2,0,", "B,Comedy,1,0,"}, {MyLines(1), MyLines(2)})
        Assert.StartsWith("J,", MyLines(10))
        MyForm.Close()
    End Sub

    <Fact>
    Public Sub ImportTestReadsTheLinesAndWritesNothing()
        ' Two well-formed lines go through the test run. It reports two lines processed, yet
        ' tRecords stays empty.
        Dim MyForm As frmImport = StartImport("One" & String.Format(Fields, "Comedy", 1995), "Two" & String.Format(Fields, "Drama", 2001))
        MyForm.btnInOut_Test.PerformClick()
        Assert.Equal({"Test Importation completed successfully!" & Chr(13) & "Lines processed:2"}, Boxes.Shown)
        Assert.Equal(0, CInt(Scalar("Select Count(*) from tRecords")))
        MyForm.Close()
    End Sub

    <Fact>
    Public Sub ImportAddsRecordsAndLooksUpCategories()
        ' "Unknown" is not a tCategory description, so that record is stored with category id 1,
        ' while "Comedy" takes its own id.
        Dim MyForm As frmImport = StartImport("One" & String.Format(Fields, "Comedy", 1995), "Two" & String.Format(Fields, "Unknown", 2001))
        MyForm.btnInOut_Act.PerformClick()
        Assert.Equal({"Importation completed successfully!" & Chr(13) & "Records imported:2"}, Boxes.Shown)
        Assert.Equal(2, CInt(Scalar("Select Count(*) from tRecords")))
        Assert.Equal(CInt(Scalar("Select iCategoryId from tCategory where iDescription='Comedy'")), CInt(Scalar("Select iCategoryId from tRecords where iTitle='One'")))
        Assert.Equal(1, CInt(Scalar("Select iCategoryId from tRecords where iTitle='Two'")))
        Assert.Equal(2001, CInt(Scalar("Select iYear from tRecords where iTitle='Two'")))
        Assert.Equal(10.5, CDbl(Scalar("Select iCost from tRecords where iTitle='One'")))
        MyForm.Close()
    End Sub

    <Fact>
    Public Sub ImportReportsTheLineWithTooFewFields()
        Dim MyForm As frmImport = StartImport("One" & String.Format(Fields, "Comedy", 1995), "Two,Director,Producer")
        MyForm.btnInOut_Act.PerformClick()
        Assert.Single(Boxes.Shown)
        Assert.Contains("Check format, sequence and number of fields.", Boxes.Shown(0))
        Assert.Contains("Line No:2", Boxes.Shown(0))
        MyForm.Close()
    End Sub

    <Fact>
    Public Sub ImportWithoutAFileAsksForOne()
        StartMain()
        Dim MyForm As New frmImport
        MyForm.Show()
        MyForm.cboInOut_Seperator.Text = ","
        ' An empty answer cancels the file dialog, which leaves the path box empty. Act then asks
        ' for a file instead of reading one.
        Boxes.Start("")
        MyForm.btnInOut_File.PerformClick()
        Assert.Equal("", MyForm.txtInOut_Path.Text)
        MyForm.btnInOut_Act.PerformClick()
        Assert.Equal({"Please select file to import."}, Boxes.Shown)
        MyForm.Close()
    End Sub

End Class
