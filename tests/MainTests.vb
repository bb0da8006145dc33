''' <summary>
''' Drives frmMain through its buttons, toolbar, grids and menu, then checks labels, detail boxes,
''' the boxes raised and the rows left in the database. Most tests start from StartWithRecords,
''' which lists Alien, Brazil and Cabaret as grid rows 0, 1 and 2. Boxes.Start is called again
''' before each action whose boxes are answered or asserted, since it clears Shown and queues
''' answers in order. Toolbar raises a toolbar click through the form's handler, Tap raises a grid's
''' Click, and SetDates finds each loan date picker by the position of its label.
''' </summary>
Public Class MainTests

    ''' <summary>
    ''' Starts with three records and lists them all, ordered by title.
    ''' </summary>
    Private Function StartWithRecords() As frmMain
        Dim MyForm As frmMain = StartMain()
        AddRecord("Alien", "Horror", 1979, 11, 5)
        AddRecord("Brazil", "Comedy", 1985, 1234.5, 2)
        AddRecord("Cabaret", "Musical", 1972, 2, 9)
        ' Enquiry type 6 is the one that lists every record; the later asserts rely on the title
        ' order it gives.
        MyForm.cboEnquire_Type.SelectedIndex = 6
        MyForm.btnEnquire_Type.PerformClick()
        ' Lets the form handle the messages queued by the enquiry before a test sets grid rows or
        ' reads the list.
        Application.DoEvents()
        ' Drops the startup boxes, such as the trial notice, so each test's Shown holds only its
        ' own boxes.
        Boxes.Start()
        Return MyForm
    End Function

    Private Sub Toolbar(ByVal MyForm As frmMain, ByVal MyButton As ToolBarButton)
        ' Builds the same event arguments a click on that button would carry and passes them to
        ' the form's toolbar handler.
        MyForm.tbrMain_ButtonClick(MyForm.tbrMain, New ToolBarButtonClickEventArgs(MyButton))
    End Sub

    <Fact>
    Public Sub FirstStartCreatesTheDatabaseAndSecondStartOpensIt()
        Dim MyForm As frmMain = StartMain()
        ' On the first start the database is created and upgraded before the trial notice. A
        ' second start that keeps the settings shows only the notice and leaves the version at 6.
        Assert.Equal({"Database upgraded to V1.06", "You have 30 days remaining to try this software."}, Boxes.Shown)
        Assert.Equal("Trial Version (1.06)", MyForm.lblAbout.Text)
        Assert.Equal(Folder & "data.sdf", gvCurrentDatabase)
        Assert.Contains("Action", MyForm.cboDetails_Category.Items.Cast(Of String)())
        MyForm = StartMain(False)
        Assert.Equal({"You have 30 days remaining to try this software."}, Boxes.Shown)
        Assert.Equal(6, fCheckDbVersion())
    End Sub

    <Fact>
    Public Sub RegistrationRefusesBlankAndGuessedCodes()
        Dim MyForm As frmMain = StartMain()
        ' A blank code and a made-up one both get the same refusal. The program stays in demo mode
        ' and GetVersion still returns an empty string.
        For Each MyCode As String In {"", "ABC-123"}
            Boxes.Start(MyCode)
            MyForm.btn_Registration.PerformClick()
            Assert.Equal("Incorrect registration code.", Boxes.Shown.Last())
        Next
        Assert.True(gvDemoVersion)
        Assert.Equal("", GetVersion())
    End Sub

    <Fact>
    Public Sub SearchFindsByTextAndByLookupDescription()
        Dim MyForm As frmMain = StartWithRecords()
        MyForm.cboSearch_Fields1.SelectedItem = "Title"
        ' "raz" matches within "Brazil" under the search type already selected, so exactly one
        ' record is found.
        MyForm.txtSearch_Text1.Text = "raz"
        MyForm.btnSearch_Search.PerformClick()
        Assert.Equal("1", MyForm.lblSearch_Found.Text)
        Assert.Equal("Brazil", dtRecords.Rows(0)("iTitle"))

        ' A Category search compares the text with the lookup description, not with the stored id.
        MyForm.cboSearch_Fields1.SelectedItem = "Category"
        MyForm.cboSearch_Type1.SelectedItem = "equal"
        MyForm.txtSearch_Text1.Text = "Horror"
        MyForm.btnSearch_Search.PerformClick()
        Assert.Equal("1", MyForm.lblSearch_Found.Text)
        Assert.Equal("Alien", dtRecords.Rows(0)("iTitle"))
    End Sub

    <Fact>
    Public Sub SearchRejectsTextForNumericFields()
        Dim MyForm As frmMain = StartWithRecords()
        MyForm.cboSearch_Fields1.SelectedItem = "Year"
        ' Text for Year is refused at once. "greater" 1980 is then accepted and lists only Brazil
        ' (1985); "like" is refused. Only two boxes are raised, and the list keeps the Brazil
        ' result.
        MyForm.txtSearch_Text1.Text = "old"
        MyForm.btnSearch_Search.PerformClick()
        MyForm.cboSearch_Type1.SelectedItem = "greater"
        MyForm.txtSearch_Text1.Text = "1980"
        MyForm.btnSearch_Search.PerformClick()
        MyForm.cboSearch_Type1.SelectedItem = "like"
        MyForm.btnSearch_Search.PerformClick()
        Assert.Equal({"search criteria must be a numeric value (1).", "[Contain, Like, Not Like] cannot be used with numeric searches."}, Boxes.Shown)
        Assert.Equal("Brazil", dtRecords.Rows(0)("iTitle"))
    End Sub

    <Fact>
    Public Sub MostOscarNominationsListsTheRecordWithMost()
        Dim MyForm As frmMain = StartWithRecords()
        Assert.Equal("3", MyForm.lblSearch_Found.Text)
        ' Type 3 keeps only the record with the most nominations: Cabaret has 9, ahead of Alien's
        ' 5 and Brazil's 2.
        MyForm.cboEnquire_Type.SelectedIndex = 3
        MyForm.btnEnquire_Type.PerformClick()
        Assert.Equal("1", MyForm.lblSearch_Found.Text)
        Assert.Equal("Cabaret", dtRecords.Rows(0)("iTitle"))
    End Sub

    <Fact>
    Public Sub ViewStepsThroughTheListedRecords()
        Dim MyForm As frmMain = StartWithRecords()
        ' End moves to the last listed record, and prior steps back one. Brazil's cost of 1234.5
        ' shows in the details as "1,234.50".
        MyForm.btnView_End.PerformClick()
        Assert.Equal("Cabaret", MyForm.txtDetails_Title.Text)
        MyForm.btnView_prior.PerformClick()
        Assert.Equal("Brazil", MyForm.txtDetails_Title.Text)
        Assert.Equal("1,234.50", MyForm.txtDetails_Cost.Text)
        Assert.Equal("Comedy", MyForm.cboDetails_Category.Text)
    End Sub

    <Fact>
    Public Sub InsertSavesANewRecord()
        Dim MyForm As frmMain = StartWithRecords()
        ' Update with no title is refused. Once filled in, the chosen category is saved as that
        ' description's tCategory id, and the year as 1984.
        Toolbar(MyForm, MyForm.tbbPost)
        MyForm.btnInput_Insert.PerformClick()
        MyForm.btnInput_Update.PerformClick()
        Assert.Equal("Please enter title.", Boxes.Shown.Last())
        MyForm.txtDetails_Title.Text = "Dune"
        MyForm.cboDetails_Category.SelectedItem = "Science Fiction"
        MyForm.cboDetails_Sound.SelectedItem = "DTS"
        MyForm.cboDetails_Rate.SelectedItem = "PG"
        MyForm.txtDetails_Year.Text = "1984"
        MyForm.btnInput_Update.PerformClick()
        Assert.Equal("Record updated successfully!", Boxes.Shown.Last())
        Assert.Equal(fRetrieveId("tCategory", "iCategoryId", "Science Fiction", "iDescription"), CInt(Scalar("Select iCategoryId from tRecords Where iTitle='Dune'")))
        Assert.Equal(1984L, Scalar("Select iYear from tRecords Where iTitle='Dune'"))
    End Sub

    <Fact>
    Public Sub UpdateAndCancelShowTheGridRecordAgain()
        Dim MyForm As frmMain = StartWithRecords()
        ' Row 1 is Brazil. The tap shows it in the details before Edit.
        MyForm.dgdEnquire.CurrentRowIndex = 1
        Tap(MyForm.dgdEnquire)
        MyForm.btnInput_Edit.PerformClick()
        MyForm.txtDetails_Remarks.Text = "Gilliam"
        ' After Update, and after Edit then Cancel, the details show the grid record Brazil again.
        MyForm.btnInput_Update.PerformClick()
        Assert.Equal("Brazil", MyForm.txtDetails_Title.Text)
        Assert.Equal("Gilliam", Scalar("Select iRemarks from tRecords Where iTitle='Brazil'"))

        MyForm.btnInput_Edit.PerformClick()
        MyForm.btnInput_Cancel.PerformClick()
        Assert.Equal("Brazil", MyForm.txtDetails_Title.Text)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRecordOnlyWhenConfirmed()
        Dim MyForm As frmMain = StartWithRecords()
        MyForm.dgdEnquire.CurrentRowIndex = 0
        Tap(MyForm.dgdEnquire)
        ' Answering No keeps all three records. Yes removes Alien from the database and from
        ' dtRecords, leaving two, and End then reaches Cabaret.
        Boxes.Start(DialogResult.No)
        MyForm.btnInput_Delete.PerformClick()
        Assert.Equal(3L, Scalar("Select Count(*) from tRecords"))
        Boxes.Start(DialogResult.Yes)
        MyForm.btnInput_Delete.PerformClick()
        Assert.Equal(0L, Scalar("Select Count(*) from tRecords Where iTitle='Alien'"))
        Assert.Equal(2, dtRecords.Rows.Count)
        MyForm.btnView_End.PerformClick()
        Assert.Equal("Cabaret", MyForm.txtDetails_Title.Text)

        ' The shown record leaves the list only if the list holds it.
        MyForm.cboSearch_Fields1.SelectedItem = "Title"
        ' The search narrows the list to Brazil while Cabaret is still shown. Deleting removes
        ' Cabaret from the database, and the list keeps Brazil.
        MyForm.txtSearch_Text1.Text = "Brazil"
        MyForm.btnSearch_Search.PerformClick()
        Boxes.Start(DialogResult.Yes)
        MyForm.btnInput_Delete.PerformClick()
        Assert.Equal(0L, Scalar("Select Count(*) from tRecords Where iTitle='Cabaret'"))
        Assert.Equal("Brazil", dtRecords.Rows(0)("iTitle"))

        ' With an empty list the shown record is deleted from the database alone.
        MyForm.dgdEnquire.CurrentRowIndex = 0
        ' Shows Brazil, the only listed row. The search then empties the list before the delete,
        ' which must still be asked and confirmed.
        Tap(MyForm.dgdEnquire)
        MyForm.cboSearch_Fields1.SelectedItem = "Title"
        MyForm.txtSearch_Text1.Text = "Zebra"
        MyForm.btnSearch_Search.PerformClick()
        Assert.Equal("0", MyForm.lblSearch_Found.Text)
        Boxes.Start(DialogResult.Yes)
        MyForm.btnInput_Delete.PerformClick()
        Assert.Equal({"Ok to delete this record?", "Record deleted!"}, Boxes.Shown)
        Assert.Equal(0L, Scalar("Select Count(*) from tRecords Where iTitle='Brazil'"))
        Assert.Equal(0L, Scalar("Select Count(*) from tRecords"))
    End Sub

    <Fact>
    Public Sub DuplicateSavesACopy()
        Dim MyForm As frmMain = StartWithRecords()
        ' Row 2 is Cabaret. Duplicate then Update saves a second Cabaret with the same 9
        ' nominations.
        MyForm.dgdEnquire.CurrentRowIndex = 2
        Tap(MyForm.dgdEnquire)
        MyForm.btnInput_Duplicate.PerformClick()
        MyForm.btnInput_Update.PerformClick()
        Assert.Equal(2L, Scalar("Select Count(*) from tRecords Where iTitle='Cabaret' and iNominationsNo=9"))
    End Sub

    <Fact>
    Public Sub MaintenanceInsertsAndEditsDescriptions()
        Dim MyForm As frmMain = StartWithRecords()
        MyForm.mitMaintenance.PerformClick()
        ' Index 1 selects the descriptions that fill cboDetails_Category, so a new one appears
        ' there straight away.
        MyForm.cboMaint.SelectedIndex = 1
        MyForm.btnMaint_Insert.PerformClick()
        MyForm.txtMaint.Text = "Noir"
        MyForm.btnMaint_Update.PerformClick()
        Assert.Contains("Noir", MyForm.cboDetails_Category.Items.Cast(Of String)())

        ' Editing renames the entry in place; afterwards the list holds "Neo Noir" and no longer
        ' holds "Noir".
        MyForm.lbxMaint.SelectedItem = "Noir"
        MyForm.btnMaint_Edit.PerformClick()
        MyForm.txtMaint.Text = "Neo Noir"
        MyForm.btnMaint_Update.PerformClick()
        Assert.Contains("Neo Noir", MyForm.lbxMaint.Items.Cast(Of String)())
        Assert.DoesNotContain("Noir", MyForm.lbxMaint.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub MaintenanceKeepsDefaultUsedAndDuplicateDescriptions()
        Dim MyForm As frmMain = StartWithRecords()
        MyForm.mitMaintenance.PerformClick()
        MyForm.cboMaint.SelectedIndex = 1
        ' "<NA>" is refused as the default and Horror as used by Alien. Western, used by no
        ' record, is deleted. The three boxes come in that order.
        For Each MyDescription As String In {"<NA>", "Horror", "Western"}
            MyForm.lbxMaint.SelectedItem = MyDescription
            MyForm.btnMaint_Delete.PerformClick()
        Next
        Assert.Equal({"Cannot delete default record.", "Record cannot be deleted as it is being used.", "Record deleted!"}, Boxes.Shown)
        Assert.Contains("Horror", MyForm.lbxMaint.Items.Cast(Of String)())
        Assert.DoesNotContain("Western", MyForm.lbxMaint.Items.Cast(Of String)())

        ' In Insert mode fCheckRecord returns False for "Comedy", a description that already
        ' exists.
        gvInputMode = "Insert"
        Assert.False(fCheckRecord("tCategory", "iCategoryId", "Comedy", "iDescription", 0))
    End Sub

    <Fact>
    Public Sub LoanOutListOverdueAndReturn()
        Dim MyForm As frmMain = StartWithRecords()
        ' Row 0 is Alien, and the loan page starts with it marked Available.
        MyForm.dgdEnquire.CurrentRowIndex = 0
        Toolbar(MyForm, MyForm.tbbLoanPost)
        Assert.Equal("Available", MyForm.txtLoan_Status.Text)
        ' Out ten days ago and due three days ago, so the loan is overdue as soon as it is saved.
        Dim MyOut As Date = Today.AddDays(-10)
        MyForm.txtLoan_ToWhom.Text = "Ann"
        SetDates(MyForm, MyOut, Today.AddDays(-3))
        MyForm.bntLoan_Out.PerformClick()
        Assert.Equal("Loaned Out", MyForm.txtLoan_Status.Text)
        Assert.True(MyForm.lblLoan_Overdue.Visible)

        ' The overdue list holds Ann's loan. Marking it returned empties that list and tLoan, and
        ' leaves a tLoanHistory row with its day count.
        MyForm.bntGrid_Orverdue.PerformClick()
        Assert.Equal("1", MyForm.lblLoan_Found.Text)
        Assert.Equal("Ann", dtLoan.Rows(0)("iToWhom"))
        MyForm.dgdLoan.CurrentRowIndex = 0
        Tap(MyForm.dgdLoan)
        MyForm.btnLoan_Returned.PerformClick()
        Assert.Equal("0", MyForm.lblLoan_Found.Text)
        Assert.Equal(0L, Scalar("Select Count(*) from tLoan"))
        Assert.Equal(8L, Scalar("Select iLoanDays from tLoanHistory Where iToWhom='Ann'"))
    End Sub

    <Fact>
    Public Sub ExpiredTrialEndsTheProgramQuietlyUnlessRegistered()
        StartMain()
        CloseMain()
        Dim MySettings As String = Folder & "settings"
        For Each MyAnswers As Object() In {New Object() {DialogResult.No}, New Object() {DialogResult.Yes, "ABC-123"}}
            ' Backdating the settings folder by 40 days ends the trial. The first pass answers No;
            ' the second answers Yes and then gives a wrong code.
            Directory.SetLastWriteTime(MySettings, Now.AddDays(-40))
            Boxes.Start(MyAnswers)
            ' Runs the program's entry point directly. In both passes no frmMain stays open, demo
            ' mode holds, and the folder date is left old.
            frmMain.Main()
            Assert.StartsWith("Trial period has expired.", Boxes.Shown(0))
            Assert.Empty(Application.OpenForms.OfType(Of frmMain)())
            Assert.True(gvDemoVersion)
            Assert.True(Directory.GetLastWriteTime(MySettings) < Now.AddDays(-39))
        Next
        ' The code refusal here has no full stop, unlike the one from btn_Registration.
        Assert.Equal("Incorrect registration code", Boxes.Shown.Last())
    End Sub

    <Fact>
    Public Sub EmptyListsHaveNoRecordsToExportAndTapsDoNothing()
        Dim MyForm As frmMain = StartMain()
        ' With nothing listed, each of the three export buttons raises the same box, and taps on
        ' the empty grids must not throw.
        For Each MyButton As Button In {MyForm.btnEnquire_Export, MyForm.btnView_Export, MyForm.bntGrid_Export}
            Boxes.Start()
            MyButton.PerformClick()
            Assert.Equal({"No records to export."}, Boxes.Shown)
        Next
        Tap(MyForm.dgdEnquire)
        Tap(MyForm.dgdLoan)
    End Sub

    <Fact>
    Public Sub LoanCancelKeepsNoHistoryAndDueDateMustFollowOutDate()
        Dim MyForm As frmMain = StartWithRecords()
        MyForm.dgdEnquire.CurrentRowIndex = 0
        Toolbar(MyForm, MyForm.tbbLoanPost)
        MyForm.txtLoan_ToWhom.Text = "Bob"
        ' A due date one day before the out date is refused. A week ahead is accepted and not
        ' overdue, and cancelling then removes the loan without writing history.
        SetDates(MyForm, Today, Today.AddDays(-1))
        MyForm.bntLoan_Out.PerformClick()
        Assert.Equal("Due date cannot be smaller than out date.", Boxes.Shown.Last())
        SetDates(MyForm, Today, Today.AddDays(7))
        MyForm.bntLoan_Out.PerformClick()
        Assert.False(MyForm.lblLoan_Overdue.Visible)
        MyForm.btnLoan_Cancel.PerformClick()
        Assert.Equal("Loan cancelled!", Boxes.Shown.Last())
        Assert.Equal("Available", MyForm.txtLoan_Status.Text)
        Assert.Equal(0L, Scalar("Select Count(*) from tLoan"))
        Assert.Equal(0L, Scalar("Select Count(*) from tLoanHistory"))
    End Sub

    <Fact>
    Public Sub ExportsWriteTheListedRecordsAndLoans()
        Dim MyForm As frmMain = StartWithRecords()
        Dim MyFile As String = Folder & "export.txt"
        File.Delete(MyFile)
        Boxes.Start(MyFile)
        MyForm.btnEnquire_Export.PerformClick()
        Dim MyLines() As String = File.ReadAllLines(MyFile)
        ' The file holds a header line plus the three listed records. Cost is written as 1234.5,
        ' without the grouping used in the details box.
        Assert.Equal(4, MyLines.Length)
        Assert.StartsWith("Title,Director,Producer,", MyLines(0))
        Assert.StartsWith("Brazil,Director Brazil,,,Comedy,,<NA>,<NA>,1985,0,1234.5,0,,0,,2,", MyLines(2))
        ' The view export writes the header and only the current row, here Cabaret at row 2.
        MyForm.dgdEnquire.CurrentRowIndex = 2
        File.Delete(MyFile)
        Boxes.Start(MyFile)
        MyForm.btnView_Export.PerformClick()
        MyLines = File.ReadAllLines(MyFile)
        Assert.Equal(2, MyLines.Length)
        Assert.StartsWith("Cabaret,", MyLines(1))

        MyForm.dgdEnquire.CurrentRowIndex = 0
        ' Lends Alien to Ann with the pickers as the page sets them. The loaned list export then
        ' writes its own header and Ann's row.
        Toolbar(MyForm, MyForm.tbbLoanPost)
        MyForm.txtLoan_ToWhom.Text = "Ann"
        MyForm.bntLoan_Out.PerformClick()
        MyForm.bntGrid_Loaned.PerformClick()
        File.Delete(MyFile)
        Boxes.Start(MyFile)
        MyForm.bntGrid_Export.PerformClick()
        MyLines = File.ReadAllLines(MyFile)
        Assert.Equal("Title,Director,To Whom,Date Out,Date Due,RecordId,", MyLines(0))
        Assert.StartsWith("Alien,Director Alien,Ann,", MyLines(1))
    End Sub

    Private Sub SetDates(ByVal MyForm As frmMain, ByVal MyOut As Date, ByVal MyIn As Date)
        Dim MyPickers = MyForm.pnlLoan.Controls.OfType(Of DateTimePickerControl.DateTimePicker)()
        ' Each picker is matched to the label that shares its Location, so the out and due dates
        ' are set on the right controls.
        MyPickers.First(Function(p) p.Location = MyForm.lblDateOut.Location).Value = MyOut
        MyPickers.First(Function(p) p.Location = MyForm.lblDateIn.Location).Value = MyIn
    End Sub

End Class
