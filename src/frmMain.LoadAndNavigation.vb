' Sets up the main form when it loads and routes toolbar and menu clicks to the form's panels.
' Loading swaps two placeholder labels for date pickers, and shows the about panel while it finds
' the application folder, the database and its version. It then styles and binds the records grid
' and the loan grid, fills three lookup combo boxes and applies the trial-period check. Toolbar
' buttons and menu items share two helpers: ShowPanel brings a panel to the front and recolours
' the detail tabs, and ShowToolBar switches between two sets of buttons on one toolbar. The
' handlers share the gvInputMode string, which they reset to "Browse" before showing the posting
' or maintenance panels.
Imports System.Data.SqlServerCe
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Create dates
        dtpDateIn = New DateTimePickerControl.DateTimePicker
        ' Each designer label only marks where a picker goes; the picker takes its place and size,
        ' joins the same parent, and the label is then removed.
        dtpDateIn.Location = lblDateIn.Location
        dtpDateIn.Size = lblDateIn.Size
        lblDateIn.Parent.Controls.Add(dtpDateIn)
        lblDateIn.Parent.Controls.Remove(lblDateIn)

        dtpDateOut = New DateTimePickerControl.DateTimePicker
        dtpDateOut.Location = lblDateOut.Location
        dtpDateOut.Size = lblDateOut.Size
        lblDateOut.Parent.Controls.Add(dtpDateOut)
        lblDateOut.Parent.Controls.Remove(lblDateOut)
        ' Initialise Screens
        ClearVisuals()
        lblAbout.Text = "Initialising database connection..."
        ShowPanel(pnlAbout)
        ShowToolBar("Main")
        cboLoan_Sort.SelectedIndex = 0
        ' Forces a repaint so the "Initialising" text shows while the blocking folder, database
        ' and version steps below run.
        Me.Update()
        ' Sets text titles for panels
        pnlView.Text = "View"
        pnlPost.Text = "Post"
        ' Locate application path
        pGetCurrentFolder()
        ' Locate database
        pCheckForDB()
        ' Get database version
        pdbVersion()
        ' Check demo time left
        If gvDemoVersion = True Then
            ' Elapsed trial days count from the creation time of the file named by GetFileName; a
            ' file created 25 days ago gives 25.
            Dim FileCreationDate As Date = File.GetCreationTime(GetFileName)
            gvDemoTimeLeft = DateDiff(DateInterval.Day, FileCreationDate, Now())
        End If
        lblAbout.Text = ""
        ' Initialise search and enquire datagrids
        pDeclareColumns()

        'EnquireDataGrid
        Dim vEnquireGridTable As New DataGridTableStyle
        ' A grid applies a table style only when its MappingName equals the bound table's name, so
        ' this must stay "tRecords" for dtRecords.
        vEnquireGridTable.MappingName = "tRecords"
        Dim dcTitle As New DataGridTextBoxColumn
        dcTitle.MappingName = "iTitle"
        dcTitle.HeaderText = "Title"
        dcTitle.Width = 200
        vEnquireGridTable.GridColumnStyles.Add(dcTitle)

        Dim dcDirector As New DataGridTextBoxColumn
        dcDirector.MappingName = "iDirector"
        dcDirector.HeaderText = "Director"
        dcDirector.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcDirector)

        Dim dcProducer As New DataGridTextBoxColumn
        dcProducer.MappingName = "iProducer"
        dcProducer.HeaderText = "Producer"
        dcProducer.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcProducer)

        Dim dcActors As New DataGridTextBoxColumn
        dcActors.MappingName = "iActors"
        dcActors.HeaderText = "Actors"
        dcActors.Width = 200
        vEnquireGridTable.GridColumnStyles.Add(dcActors)

        Dim dcCategory As New DataGridTextBoxColumn
        dcCategory.MappingName = "iCategoryDescription"
        dcCategory.HeaderText = "Category"
        dcCategory.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcCategory)

        Dim dcReleased As New DataGridTextBoxColumn
        dcReleased.MappingName = "iReleased"
        dcReleased.HeaderText = "Released By"
        dcReleased.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcReleased)

        Dim dcSound As New DataGridTextBoxColumn
        dcSound.MappingName = "iSoundDescription"
        dcSound.HeaderText = "Sound"
        dcSound.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcSound)

        Dim dcRate As New DataGridTextBoxColumn
        dcRate.MappingName = "iRateDescription"
        dcRate.HeaderText = "Rate"
        dcRate.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcRate)

        Dim dcYear As New DataGridTextBoxColumn
        dcYear.MappingName = "iYear"
        dcYear.HeaderText = "Year"
        dcYear.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcYear)

        Dim dcPlay As New DataGridTextBoxColumn
        dcPlay.MappingName = "iPlay"
        dcPlay.HeaderText = "Play Time"
        dcPlay.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcPlay)

        Dim dcCost As New DataGridTextBoxColumn
        dcCost.MappingName = "iCost"
        dcCost.HeaderText = "Cost"
        dcCost.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcCost)

        Dim dcEarnings As New DataGridTextBoxColumn
        dcEarnings.MappingName = "iEarnings"
        dcEarnings.HeaderText = "Earnings"
        dcEarnings.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcEarnings)

        Dim dcAwards As New DataGridTextBoxColumn
        dcAwards.MappingName = "iAwards"
        dcAwards.HeaderText = "Awards"
        dcAwards.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcAwards)

        Dim dcAwardsNo As New DataGridTextBoxColumn
        dcAwardsNo.MappingName = "iAwardsNo"
        dcAwardsNo.HeaderText = "Awards No."
        dcAwardsNo.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcAwardsNo)

        Dim dcNominations As New DataGridTextBoxColumn
        dcNominations.MappingName = "iNominations"
        dcNominations.HeaderText = "Nominations"
        dcNominations.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcNominations)

        Dim dcNominationsNo As New DataGridTextBoxColumn
        dcNominationsNo.MappingName = "iNominationsNo"
        dcNominationsNo.HeaderText = "Nominations No."
        dcNominationsNo.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcNominationsNo)

        Dim dcRemarks As New DataGridTextBoxColumn
        dcRemarks.MappingName = "iRemarks"
        dcRemarks.HeaderText = "Remarks"
        dcRemarks.Width = 200
        vEnquireGridTable.GridColumnStyles.Add(dcRemarks)

        Dim dcSearch As New DataGridTextBoxColumn
        dcSearch.MappingName = "iSearch"
        dcSearch.HeaderText = "Search"
        dcSearch.Width = 100
        vEnquireGridTable.GridColumnStyles.Add(dcSearch)

        Dim dcImage As New DataGridTextBoxColumn
        dcImage.MappingName = "iImage"
        dcImage.HeaderText = "Image"
        dcImage.Width = 200
        vEnquireGridTable.GridColumnStyles.Add(dcImage)

        ' Record id is the twentieth style added, so it is column index 19, which the loan
        ' handlers read to find the record.
        Dim dcRecordId As New DataGridTextBoxColumn
        dcRecordId.MappingName = "iRecordId"
        dcRecordId.HeaderText = "Record"
        dcRecordId.Width = 50
        vEnquireGridTable.GridColumnStyles.Add(dcRecordId)

        dgdEnquire.TableStyles.Add(vEnquireGridTable)
        ' Takes the currency manager from the form's BindingContext, which the grid also uses, so
        ' its position follows the grid's current row.
        myCurrencyManager = CType(Me.BindingContext(dtRecords), CurrencyManager)
        dgdEnquire.DataSource = dtRecords

        'LoanDataGrid
        Dim vLoanGridTable As New DataGridTableStyle
        ' Must match the name of the dtLoan table for these column styles to take effect.
        vLoanGridTable.MappingName = "tLoan"
        Dim dcLoanTitle As New DataGridTextBoxColumn
        dcLoanTitle.MappingName = "iTitle"
        dcLoanTitle.HeaderText = "Title"
        dcLoanTitle.Width = 200
        vLoanGridTable.GridColumnStyles.Add(dcLoanTitle)

        Dim dcLoanOwner As New DataGridTextBoxColumn
        dcLoanOwner.MappingName = "iOwner"
        dcLoanOwner.HeaderText = "Director"
        dcLoanOwner.Width = 200
        vLoanGridTable.GridColumnStyles.Add(dcLoanOwner)

        Dim dcLoanToWhom As New DataGridTextBoxColumn
        dcLoanToWhom.MappingName = "iToWhom"
        dcLoanToWhom.HeaderText = "To Whom"
        dcLoanToWhom.Width = 200
        vLoanGridTable.GridColumnStyles.Add(dcLoanToWhom)

        Dim dcLoanDateOut As New DataGridTextBoxColumn
        dcLoanDateOut.MappingName = "iDateOut"
        dcLoanDateOut.HeaderText = "Date Out"
        dcLoanDateOut.Width = 100
        vLoanGridTable.GridColumnStyles.Add(dcLoanDateOut)

        Dim dcLoanDateIn As New DataGridTextBoxColumn
        dcLoanDateIn.MappingName = "iDateIn"
        dcLoanDateIn.HeaderText = "Date Due"
        dcLoanDateIn.Width = 100
        vLoanGridTable.GridColumnStyles.Add(dcLoanDateIn)

        Dim dcLoanRecordid As New DataGridTextBoxColumn
        dcLoanRecordid.MappingName = "iRecordId"
        dcLoanRecordid.HeaderText = "Record Id"
        dcLoanRecordid.Width = 50
        vLoanGridTable.GridColumnStyles.Add(dcLoanRecordid)

        dgdLoan.TableStyles.Add(vLoanGridTable)
        ' Same binding context as dgdLoan, so this manager tracks the loan grid's current row.
        myLoanCurrency = CType(Me.BindingContext(dtLoan), CurrencyManager)
        dgdLoan.DataSource = dtLoan

        'Initialise database connection
        LoadDb()

        'Check if demo version
        If gvDemoVersion = True Then
            ' Trial builds also show the registration button; the full version leaves it hidden.
            lblAbout.Text = "Trial Version (" & gvVersionNo & ")"
            btn_Registration.Visible = True
        Else
            lblAbout.Text = "Version (" & gvVersionNo & ")"
        End If
        ' Expired once elapsed days reach the limit: with a limit of 30, day 30 is already
        ' expired.
        If gvDemoTimeLeft >= gvDemoTimeLimit And gvDemoVersion = True Then
            ' Style 4 asks Yes/No, and a return of 6 means Yes.
            Dim intReturn As Short = MsgBox("Trial period has expired." & Chr(13) & "For information to activate this software visit www.vendor.example or" & Chr(13) & "Click YES to enter registration number.", 4, gvMsgHeader)
            If intReturn = 6 Then
                ' Yes
                If fDbRegister() Then
                    Call MsgBox("Thank you for registering this product. Full version activated.", 0, gvMsgHeader)
                    ' Clearing the flag here lets the rest of the session run as the full version
                    ' without reloading.
                    gvDemoVersion = False
                    btn_Registration.Visible = False
                    lblAbout.Text = "Version (" & gvVersionNo & ")"
                Else
                    Call MsgBox("Incorrect registration code", 0, gvMsgHeader)
                    ' A wrong code, like declining, closes the main form once it has loaded,
                    ' which ends use of the trial.
                    Me.BeginInvoke(New MethodInvoker(AddressOf Close))
                End If
            Else
                Me.BeginInvoke(New MethodInvoker(AddressOf Close))
            End If


        ElseIf gvDemoTimeLeft < gvDemoTimeLimit And gvDemoVersion = True Then
            ' Days left are the limit minus elapsed days; a limit of 30 after 28 days gives 2,
            ' shown as "2 days ".
            Dim intDaysLeft As Short = gvDemoTimeLimit - gvDemoTimeLeft
            Dim strDayPhrase As String
            If intDaysLeft = 1 Then
                strDayPhrase = CStr(intDaysLeft) + " day "
            Else
                strDayPhrase = CStr(intDaysLeft) + " days "
            End If

            Call MsgBox("You have " + strDayPhrase + "remaining to try this software.", 0, gvMsgHeader)
        End If

    End Sub


#Region "Toolbar buttons"

    ''' <summary>
    ''' Both button sets live in one Buttons collection, so each case is keyed by a button's fixed
    ''' position; reordering the buttons changes which action runs.
    ''' </summary>
    Public Sub tbrMain_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbrMain.ButtonClick
        Dim frmGen As frmGen
        Select Case tbrMain.Buttons.IndexOf(e.Button)
            Case 0  ' search
                ShowPanel(pnlSearch)
            Case 1  ' enquire
                ShowPanel(pnlEnquire)
            Case 2 ' view
                ShowPanel(pnlView)
            Case 3 ' new/cancel post
                ' Leaving an unfinished add or edit goes through SetBrowse; already browsing only
                ' resets the enquiry buttons and the mode.
                If gvInputMode <> "Browse" Then
                    SetBrowse()
                Else
                    EnqButtonBrowse()
                    gvInputMode = "Browse"
                End If
                ShowPanel(pnlPost)
            Case 4 ' Next ToolBar
                ShowToolBar("Second")
            Case 5 ' Maintenance
                ' Clears the view details only when an add or edit was in progress, then always
                ' enters maintenance in browse mode at its first list.
                If gvInputMode <> "Browse" Then
                    ClearViewDetails()
                    EnqButtonBrowse()
                End If
                cboMaint.SelectedIndex = 0
                gvInputMode = "Browse"
                MaintButtonBrowse()
                ShowPanel(pnlMaintenance)
                ShowToolBar("Second")
            Case 6 'Loan postings
                lblLoan_Overdue.Visible = False
                ' The current row must fall within the hit count in lblSearch_Found, and that
                ' count must be at least 1: with "3", rows 0 to 2 pass, and with "0" the fields
                ' are cleared instead.
                If dgdEnquire.CurrentRowIndex <= CInt(lblSearch_Found.Text) - 1 And CInt(lblSearch_Found.Text) - 1 >= 0 Then
                    ' Columns 0, 1 and 19 are title, director and record id, in the order the
                    ' enquire table style adds them.
                    txtLoan_Title.Text = dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 0)
                    txtLoan_Owner.Text = dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 1)
                    txtLoan_RecordId.Text = dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 19)
                    Dim intRecordId As Integer = CInt(txtLoan_RecordId.Text)
                    ' Fills the date pickers, borrower and status for this record.
                    pLoadLoanDetails(intRecordId, dtpDateOut, dtpDateIn, txtLoan_ToWhom, txtLoan_Status)
                    'Check if over date
                    If txtLoan_Status.Text = "Loaned Out" Then
                        ' Overdue only when the due date is before today: due yesterday gives 1
                        ' and shows the label, while due today gives 0 and does not.
                        If DateDiff(DateInterval.Day, dtpDateIn.Value.Date, Today) > 0 Then
                            lblLoan_Overdue.Visible = True
                        Else
                            lblLoan_Overdue.Visible = False
                        End If
                    End If
                Else
                    ' With no valid row, the title, owner and borrower are blanked and both dates
                    ' reset to today.
                    txtLoan_Title.Text = ""
                    txtLoan_Owner.Text = ""
                    txtLoan_ToWhom.Text = ""
                    dtpDateIn.Value = Today
                    dtpDateOut.Value = Today
                End If
                ShowToolBar("Second")
                ShowPanel(pnlLoan)
            Case 7 ' Loan Enquiry
                ShowPanel(pnlGrid)
            Case 8 'Report Generator
                ' Each click opens another non-modal report form.
                frmGen = New frmGen
                frmGen.Show()
            Case 9 'Main
                ShowToolBar("Main")
        End Select
    End Sub

    ''' <summary>
    ''' Any panel whose Text is neither "View" nor "Post" is only brought to the front, and the
    ''' detail tabs keep their last colours.
    ''' </summary>
    Private Sub ShowPanel(ByRef PanelName As System.Windows.Forms.Panel)
        ' Used by toolbar
        PanelName.BringToFront()
        ' set tab color
        Select Case PanelName.Text
            Case "View"
                ' View uses green and Post uses blue; both leave the four detail pages disabled.
                pnlDetails_Main.BackColor = Color.FromArgb(140, 255, 140)
                pnlDetails_Other.BackColor = Color.FromArgb(140, 255, 140)
                pnlDetails_awards.BackColor = Color.FromArgb(140, 255, 140)
                pnlDetails_image.BackColor = Color.FromArgb(140, 255, 140)
                pnlDetails_Main.Enabled = False
                pnlDetails_Other.Enabled = False
                pnlDetails_image.Enabled = False
                pnlDetails_awards.Enabled = False
                ' Raised after the panel so the detail tabs sit above it.
                tclDetails.BringToFront()
            Case "Post"
                pnlDetails_Main.BackColor = Color.FromArgb(148, 214, 255)
                pnlDetails_Other.BackColor = Color.FromArgb(148, 214, 255)
                pnlDetails_image.BackColor = Color.FromArgb(148, 214, 255)
                pnlDetails_awards.BackColor = Color.FromArgb(148, 214, 255)
                pnlDetails_Main.Enabled = False
                pnlDetails_Other.Enabled = False
                pnlDetails_image.Enabled = False
                pnlDetails_awards.Enabled = False
                tclDetails.BringToFront()
        End Select
    End Sub

    'Switches toolbar buttons
    Public Sub ShowToolBar(ByVal MyBar As String)
        ' Any value other than "Second" shows the main set, so both "Main" and an unknown name end
        ' up there.
        If MyBar = "Second" Then
            tbbNext.Visible = False
            tbbPost.Visible = False
            tbbEnquire.Visible = False
            tbbView.Visible = False
            tbbSearch.Visible = False
            tbbLoanPost.Visible = True
            tbbNext2.Visible = True
            tbbLoanGrid.Visible = True
            tbbMaint.Visible = True
            tbbReport.Visible = True
        Else
            tbbNext.Visible = True
            tbbPost.Visible = True
            tbbEnquire.Visible = True
            tbbView.Visible = True
            tbbSearch.Visible = True
            tbbLoanPost.Visible = False
            tbbNext2.Visible = False
            tbbLoanGrid.Visible = False
            tbbMaint.Visible = False
            tbbReport.Visible = False
        End If
    End Sub

    ' Loads the maintenance comboboxes
    Public Sub LoadDb()
        ' Each call fills one combo box from its lookup table; the enquire grid's category, rate
        ' and sound columns show the descriptions from these lookups.
        pLoadDBMaintenance("tCategory", cboDetails_Category)
        pLoadDBMaintenance("tRate", cboDetails_Rate)
        pLoadDBMaintenance("tSound", cboDetails_Sound)
    End Sub

#End Region

#Region "Menu"
    ''' <summary>
    ''' Menu items mirror the toolbar actions but also bring back the main button set.
    ''' </summary>
    Private Sub mitSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitSearch.Click
        ShowPanel(pnlSearch)
        ShowToolBar("Main")
    End Sub

    Private Sub mitView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitView.Click
        ShowPanel(pnlView)
        ShowToolBar("Main")
    End Sub

    Private Sub mitEnquire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitEnquire.Click
        ShowPanel(pnlEnquire)
        ShowToolBar("Main")
    End Sub

    Private Sub mitPostings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitPostings.Click
        ' Unlike the toolbar's post button, this always resets to browse without calling SetBrowse
        ' first.
        EnqButtonBrowse()
        gvInputMode = "Browse"
        ShowPanel(pnlPost)
        ShowToolBar("Main")
    End Sub

    Private Sub mitAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitAbout.Click
        ShowPanel(pnlAbout)
        ShowToolBar("Main")
    End Sub

    Private Sub mitDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitDatabase.Click
        ' Search results are cleared before another form opens to work on the database.
        ClearSearch()
        Dim frmDatabase As New frmDB
        frmDatabase.Show()
    End Sub

    Private Sub mitMaintenance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitMaintenance.Click
        ' Enters maintenance in browse mode at its first list without clearing view details,
        ' unlike toolbar case 5.
        cboMaint.SelectedIndex = 0
        gvInputMode = "Browse"
        MaintButtonBrowse()
        ShowPanel(pnlMaintenance)
        ShowToolBar("Second")
    End Sub

    Private Sub mitImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitImport.Click
        ' Search results are cleared before the import form opens.
        ClearSearch()
        Dim frmImport As New frmImport
        frmImport.Show()
    End Sub

    ''' <summary>
    ''' Serves both the popup and main menu items, and repeats the logic of toolbar case 6, so a
    ''' change to one needs the same change in the other.
    ''' </summary>
    Private Sub mitLoan_Postings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitPop_Loan.Click, mitLoan_Postings.Click
        lblLoan_Overdue.Visible = False
        ' Uses the same bounds test on lblSearch_Found as the toolbar handler; CInt fails if that
        ' label does not hold a number.
        If dgdEnquire.CurrentRowIndex <= CInt(lblSearch_Found.Text) - 1 And CInt(lblSearch_Found.Text) - 1 >= 0 Then
            txtLoan_Title.Text = dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 0)
            txtLoan_Owner.Text = dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 1)
            txtLoan_RecordId.Text = dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 19)
            Dim intRecordId As Integer = CInt(txtLoan_RecordId.Text)
            pLoadLoanDetails(intRecordId, dtpDateOut, dtpDateIn, txtLoan_ToWhom, txtLoan_Status)
            ' Other statuses leave the overdue label hidden, as it was set at the start of this
            ' handler.
            If txtLoan_Status.Text = "Loaned Out" Then
                If DateDiff(DateInterval.Day, dtpDateIn.Value.Date, Today) > 0 Then
                    lblLoan_Overdue.Visible = True
                Else
                    lblLoan_Overdue.Visible = False
                End If
            End If

        Else
            txtLoan_Title.Text = ""
            txtLoan_Owner.Text = ""
            txtLoan_ToWhom.Text = ""
            dtpDateIn.Value = Today
            dtpDateOut.Value = Today
        End If
        ShowToolBar("Second")
        ShowPanel(pnlLoan)
    End Sub

    Private Sub mitLoan_Enquire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitLoan_Enquire.Click
        ' The loan grid sits in the second button set, so the toolbar switches to match.
        ShowToolBar("Second")
        ShowPanel(pnlGrid)
    End Sub

#End Region

End Class
