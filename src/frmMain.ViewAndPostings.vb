' Drives the movie record screen. The result grid (dgdEnquire) supplies record ids from its column
' 19 to PopulateView, which copies the matching dtRecords row into the detail controls and stores
' the id in gvRecordId. Handlers move between browsing and editing by setting gvInputMode to
' "Browse", "Insert" or "Edit" and by locking or unlocking controls through EnqButtonBrowse and
' EnqButtonUpdate. While editing, the sound, category and rate ids are held in gvSoundId,
' gvCategoryid and gvRateId, and btnInput_Update_Click passes them with the field values to
' pUpdateDbDetails. Search, export, image, registration and loan handlers use the row count kept
' in lblSearch_Found.
Option Explicit On

Imports Microsoft.WindowsCE.Forms
Imports System.Data.SqlServerCe
Imports System.Math

Partial Public Class frmMain

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filters dtRecords with "iRecordId=&lt;id&gt;" and loads only the first match into the detail
    ''' fields. With no match, rsMovies(0) throws IndexOutOfRangeException, which the general
    ''' handler reports. A DBNull in a column read through CStr also throws and is reported, and the
    ''' fields after it stay unfilled.
    ''' </summary>
    Private Sub PopulateView(ByVal MyRecordid As Integer)
        Dim strSearch As String : Dim rsMovies() As DataRow
        strSearch = "iRecordId=" & MyRecordid

        Try
            rsMovies = dtRecords.Select(strSearch)

            txtDetails_Title.Text = CStr(rsMovies(0).Item("iTitle"))
            txtDetails_Director.Text = CStr(rsMovies(0).Item("iDirector"))
            txtDetails_Producer.Text = CStr(rsMovies(0).Item("iProducer"))
            txtDetails_Actors.Text = CStr(rsMovies(0).Item("iActors"))
            txtDetails_Released.Text = CStr(rsMovies(0).Item("iReleased"))
            ' The combos are matched by the description columns that the search query joins in,
            ' not by id. The id globals are not refreshed here, because their change handlers only
            ' act in Insert or Edit mode.
            cboDetails_Sound.SelectedItem = rsMovies(0).Item("iSoundDescription")
            cboDetails_Category.SelectedItem = rsMovies(0).Item("iCategoryDescription")
            cboDetails_Rate.SelectedItem = rsMovies(0).Item("iRateDescription")
            txtDetails_Year.Text = CStr(rsMovies(0).Item("iYear"))
            txtDetails_Play.Text = CStr(rsMovies(0).Item("iPlay"))
            txtDetails_Awards.Text = CStr(rsMovies(0).Item("iAwards"))
            txtDetails_Nominations.Text = CStr(rsMovies(0).Item("iNominations"))
            nudDetails_Awards.Value = CInt(rsMovies(0).Item("iAwardsNo"))
            nudDetails_Nominations.Value = CInt(rsMovies(0).Item("iNominationsNo"))
            ' For example, 1234567.5 shows as "1,234,567.50" and 0 shows as "0.00".
            txtDetails_Cost.Text = Microsoft.VisualBasic.Format(rsMovies(0).Item("iCost"), "##,###,###,##0.00")
            txtDetails_Earnings.Text = Microsoft.VisualBasic.Format(rsMovies(0).Item("iEarnings"), "##,###,###,##0.00")
            txtDetails_Search.Text = CStr(rsMovies(0).Item("iSearch"))
            txtDetails_Remarks.Text = CStr(rsMovies(0).Item("iRemarks"))
            ' The previous bitmap is released first, so a record with no image shows no leftover
            ' picture.
            If Not pbxDetails_Image.Image Is Nothing Then
                pbxDetails_Image.Image.Dispose()
                pbxDetails_Image.Image = Nothing
            End If
            txtDetails_Path.Text = CStr(rsMovies(0).Item("iImage"))
            ' An empty path skips loading. SetImage clears the path itself if the file cannot be
            ' opened.
            If txtDetails_Path.Text <> "" Then SetImage(txtDetails_Path.Text)
            ' This is set last, so the current id changes only when every field loaded without an
            ' exception.
            gvRecordId = MyRecordid

        Catch errSql As SqlCeException
            ' Turns off any wait cursor a caller switched on before the message box appears.
            Call Cursor.ShowWaitCursor(False)
            MsgBox(errSql.Message, Nothing, gvMsgHeader)

        Catch errPrg As Exception
            Call Cursor.ShowWaitCursor(False)
            MsgBox(errPrg.Message, Nothing, gvMsgHeader)

        Finally
        End Try
    End Sub

    Private Sub btnView_Start_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnView_Start.Click
        ' lblSearch_Found holds the row count from the last search or delete. With a count of 0,
        ' nothing happens.
        If CInt(lblSearch_Found.Text) > 0 Then
            dgdEnquire.CurrentRowIndex = 0
            ' Column 19 of the grid row holds the record id that is passed to PopulateView.
            Call PopulateView(CInt(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 19)))
        End If
    End Sub
    Private Sub btnView_End_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnView_End.Click
        If CInt(lblSearch_Found.Text) > 0 Then
            ' The last row index is count minus 1. For example, 12 found rows go to row 11.
            dgdEnquire.CurrentRowIndex = CInt(lblSearch_Found.Text) - 1
            Call PopulateView(CInt(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 19)))
        End If

    End Sub
    Private Sub btnView_prior_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnView_prior.Click
        ' Stops at row 0, so the index never goes below the first row.
        If dgdEnquire.CurrentRowIndex > 0 Then
            dgdEnquire.CurrentRowIndex -= 1
            Call PopulateView(CInt(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 19)))
        End If

    End Sub
    Private Sub btnView_Next_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnView_Next.Click
        ' With 12 rows, moving next is allowed from row 10 to row 11 but never past 11.
        If dgdEnquire.CurrentRowIndex < CInt(lblSearch_Found.Text) - 1 Then
            dgdEnquire.CurrentRowIndex += 1
            Call PopulateView(CInt(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 19)))
        End If

    End Sub

    ''' <summary>
    ''' Returns the form to read-only browsing: clears the fields, resets the buttons, and reloads
    ''' the current grid row if column 0 has text. Because And evaluates both sides, Item is read
    ''' even at row -1. The empty Catch absorbs that error and any reload error.
    ''' </summary>
    Public Sub SetBrowse()
        Call ClearViewDetails()
        Call EnqButtonBrowse()
        gvInputMode = "Browse"
        Try
            If dgdEnquire.CurrentRowIndex > -1 And dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 0) <> "" Then
                Call PopulateView(CInt(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 19)))
            End If

        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Browse layout: the record buttons are on, Update and Cancel are off, and the detail panels
    ''' and input menu are locked.
    ''' </summary>
    Public Sub EnqButtonBrowse()
        btnInput_Insert.Enabled = True
        btnInput_Delete.Enabled = True
        btnInput_Edit.Enabled = True
        btnInput_Update.Enabled = False
        btnInput_Cancel.Enabled = False
        pnlDetails_Main.Enabled = False
        pnlDetails_Other.Enabled = False
        pnlDetails_image.Enabled = False
        pnlDetails_awards.Enabled = False
        impMenu.Enabled = False
        btnInput_Duplicate.Enabled = True
    End Sub
    ''' <summary>
    ''' Editing layout. For every control it touches, it sets the opposite of EnqButtonBrowse.
    ''' </summary>
    Public Sub EnqButtonUpdate()
        btnInput_Insert.Enabled = False
        btnInput_Delete.Enabled = False
        btnInput_Edit.Enabled = False
        btnInput_Update.Enabled = True
        btnInput_Cancel.Enabled = True
        pnlDetails_Main.Enabled = True
        pnlDetails_Other.Enabled = True
        pnlDetails_image.Enabled = True
        pnlDetails_awards.Enabled = True
        impMenu.Enabled = True
        btnInput_Duplicate.Enabled = False
    End Sub
    ''' <summary>
    ''' Keeps the loaded values but switches to Insert mode, so Update saves them as a new record.
    ''' The three lookup ids are re-read from the combo texts, because the combo change handlers did
    ''' not track them while in browse mode.
    ''' </summary>
    Private Sub btnInput_Duplicate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnInput_Duplicate.Click, mitPop_Duplicate.Click
        If txtDetails_Title.Text = "" Then
            MsgBox("No record to duplicate.", Nothing, gvMsgHeader)
            Exit Sub
        End If
        Call ShowPanel(pnlPost)
        Cursor.ShowWaitCursor(True)
        Call EnqButtonUpdate()
        gvSoundId = fRetrieveId("tSound", "iSoundId", cboDetails_Sound.Text, "iDescription")
        gvCategoryid = fRetrieveId("tCategory", "iCategoryId", cboDetails_Category.Text, "iDescription")
        gvRateId = fRetrieveId("tRate", "iRateId", cboDetails_Rate.Text, "iDescription")
        Cursor.ShowWaitCursor(False)
        gvInputMode = "Insert"
        tclDetails.SelectedIndex = 0
        txtDetails_Title.Focus()
    End Sub
    ''' <summary>
    ''' Unlike Duplicate, no ids are fetched here. They are set as the user picks each combo, and
    ''' Update refuses to save until all three combos have a selection.
    ''' </summary>
    Private Sub btnInput_Insert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnInput_Insert.Click
        Call ClearViewDetails()
        Call EnqButtonUpdate()
        gvInputMode = "Insert"
        tclDetails.SelectedIndex = 0
        txtDetails_Title.Focus()
    End Sub

    Private Sub btnInput_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnInput_Cancel.Click
        Call SetBrowse()
    End Sub
    ''' <summary>
    ''' Refreshes the lookup ids from the current combo texts and then unlocks the fields. The
    ''' gvRecordId set by the last PopulateView is what Update later passes along.
    ''' </summary>
    Private Sub btnInput_Edit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnInput_Edit.Click, mitPop_Edit.Click
        If txtDetails_Title.Text = "" Then
            MsgBox("No record to edit.", Nothing, gvMsgHeader)
            Exit Sub
        End If
        Call ShowPanel(pnlPost)
        gvRateId = fRetrieveId("tRate", "iRateId", cboDetails_Rate.Text, "iDescription")
        gvSoundId = fRetrieveId("tSound", "iSoundId", cboDetails_Sound.Text, "iDescription")
        gvCategoryid = fRetrieveId("tCategory", "iCategoryId", cboDetails_Category.Text, "iDescription")
        gvInputMode = "Edit"
        Call EnqButtonUpdate()
        tclDetails.SelectedIndex = 0
        txtDetails_Title.Focus()
    End Sub
    ''' <summary>
    ''' Requires a loaded record and a Yes answer before calling pDBDeleteRecord.
    ''' </summary>
    Private Sub btnInput_Delete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnInput_Delete.Click, mitPop_Delete.Click
        Dim I As Integer
        Dim intAnswer As Integer

        If txtDetails_Title.Text = "" Then
            MsgBox("No record to delete.", Nothing, gvMsgHeader)
            Exit Sub
        End If
        intAnswer = MsgBox("Ok to delete this record?", MsgBoxStyle.YesNo, gvMsgHeader)
        If intAnswer = MsgBoxResult.Yes Then
            ' Passes the grid row index when the current row has data, otherwise -1, together with
            ' gvRecordId.
            If dgdEnquire.CurrentRowIndex > -1 And dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 0) & "" <> "" Then
                I = dgdEnquire.CurrentRowIndex
            Else
                I = -1
            End If
            If pDBDeleteRecord(gvRecordId, I) = True Then
                ' After a successful delete, the count is re-read from the table's default view so
                ' that the navigation limits stay in step.
                lblSearch_Found.Text = CStr(dtRecords.DefaultView.Count)
                Call SetBrowse()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Validates the title and then category, sound and rate, in that order. It stops at the first
    ''' failure and puts focus on that control.
    ''' </summary>
    Private Sub btnInput_Update_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnInput_Update.Click
        Dim intYear, intPlay As Integer
        Dim dblCost, dblEarnings As Double
        If txtDetails_Title.Text = "" Then
            MsgBox("Please enter title.", Nothing, gvMsgHeader)
            txtDetails_Title.Focus()
            Exit Sub
        End If
        If cboDetails_Category.SelectedIndex = -1 Then
            MsgBox("Please select category.", Nothing, gvMsgHeader)
            cboDetails_Category.Focus()
            Exit Sub
        End If
        If cboDetails_Sound.SelectedIndex = -1 Then
            MsgBox("Please select sound.", Nothing, gvMsgHeader)
            cboDetails_Sound.Focus()
            Exit Sub
        End If
        If cboDetails_Rate.SelectedIndex = -1 Then
            MsgBox("Please select rating.", Nothing, gvMsgHeader)
            cboDetails_Rate.Focus()
            Exit Sub
        End If
        ' Cost and earnings that are not numeric are stored as 0 rather than rejected.
        If IsNumeric(txtDetails_Cost.Text) Then
            dblCost = CDbl(txtDetails_Cost.Text)
        Else
            dblCost = 0
        End If
        If IsNumeric(txtDetails_Earnings.Text) Then
            dblEarnings = CDbl(txtDetails_Earnings.Text)
        Else
            dblEarnings = 0
        End If
        If IsNumeric(txtDetails_Year.Text) Then
            ' Going through CDbl first lets decimal input pass before CInt rounds it. For example,
            ' "1999.6" becomes 2000.
            intYear = CInt(CDbl(txtDetails_Year.Text))
        Else
            intYear = 0
        End If
        If IsNumeric(txtDetails_Play.Text) Then
            intPlay = CInt(CDbl(txtDetails_Play.Text))
        Else
            intPlay = 0
        End If
        ' The mode string and gvRecordId are sent with every field, so this single call serves
        ' Insert, Edit and Duplicate. Afterwards the form returns to browsing.
        Call pUpdateDbDetails(gvInputMode, txtDetails_Title.Text, txtDetails_Director.Text, txtDetails_Producer.Text, txtDetails_Actors.Text, gvSoundId, gvCategoryid, gvRateId, txtDetails_Awards.Text, txtDetails_Nominations.Text, Convert.ToInt32(nudDetails_Awards.Value), Convert.ToInt32(nudDetails_Nominations.Value), dblCost, dblEarnings, intYear, intPlay, txtDetails_Remarks.Text, txtDetails_Released.Text, txtDetails_Search.Text, txtDetails_Path.Text, gvRecordId)
        Call SetBrowse()
    End Sub

    ''' <summary>
    ''' The id is refreshed only while editing, so PopulateView setting the combo during browsing
    ''' triggers no lookup.
    ''' </summary>
    Private Sub cboDetails_Sound_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboDetails_Sound.SelectedIndexChanged
        If (cboDetails_Sound.SelectedIndex > -1 And (gvInputMode = "Insert" Or gvInputMode = "Edit")) Then
            gvSoundId = fRetrieveId("tSound", "iSoundId", cboDetails_Sound.Text, "iDescription")
        End If
    End Sub
    Private Sub cboDetails_Category_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboDetails_Category.SelectedIndexChanged
        If (cboDetails_Category.SelectedIndex > -1 And (gvInputMode = "Insert" Or gvInputMode = "Edit")) Then
            gvCategoryid = fRetrieveId("tCategory", "iCategoryId", cboDetails_Category.Text, "iDescription")
        End If
    End Sub
    Private Sub cboDetails_Rate_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboDetails_Rate.SelectedIndexChanged
        If (cboDetails_Rate.SelectedIndex > -1 And (gvInputMode = "Insert" Or gvInputMode = "Edit")) Then
            gvRateId = fRetrieveId("tRate", "iRateId", cboDetails_Rate.Text, "iDescription")
        End If
    End Sub
    ''' <summary>
    ''' Exports the record whose id is in column 19 of the current grid row. The
    ''' IndexOutOfRangeException catch covers reading Item when the grid has no usable row.
    ''' </summary>
    Private Sub btnView_Export_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnView_Export.Click, mitPop_Export.Click
        Try
            If dgdEnquire.CurrentRowIndex > -1 And dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 0) & "" <> "" Then
                Call gpDbExport(CInt(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 19)))
            Else
                MsgBox("No records to export.", Nothing, gvMsgHeader)
            End If
        Catch errex As System.IndexOutOfRangeException
            MsgBox("No records to export.", Nothing, gvMsgHeader)
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 of cboEnquire_Type does nothing. Indexes 1 to 5 get a value from pLoadRdStats and
    ''' add a matching filter. Index 6 adds no filter.
    ''' </summary>
    Private Sub btnEnquire_Type_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnEnquire_Type.Click
        Dim searchcode, SearchBy As String
        If cboEnquire_Type.SelectedIndex > 0 Then
            ' The dataset is cleared before the new search, so a search that finds nothing leaves
            ' no earlier rows behind.
            dsMovies.Clear()
            Call ClearSearch()
            If cboEnquire_Type.SelectedIndex < 6 Then
                searchcode = pLoadRdStats(cboEnquire_Type.SelectedIndex)
            Else
                ' A single space rather than an empty string, so type 6 passes the non-empty check
                ' below.
                searchcode = " "
            End If
            If searchcode <> "" Then
                Select Case cboEnquire_Type.SelectedIndex
                    Case 1
                        ' For example, if pLoadRdStats returns "500", type 1 appends " and
                        ' R.iCost=500". Type 5 compares with > instead of =.
                        SearchBy = " and R.iCost=" & searchcode
                    Case 2
                        SearchBy = " and R.iEarnings=" & searchcode
                    Case 3
                        SearchBy = " and R.iNominationsNo=" & searchcode
                    Case 4
                        SearchBy = " and R.iAwardsNo=" & searchcode
                    Case 5
                        SearchBy = " and R.iRecordId>" & searchcode
                    Case 6
                        SearchBy = ""
                End Select

                ' Joins each record to its sound, category and rate tables so that the description
                ' columns PopulateView reads are present. Results are ordered by title.
                searchcode = "Select R.*,T.iDescription iSoundDescription,C.iDescription iCategoryDescription,X.iDescription iRateDescription " & _
                       "From tRecords R,tSound T,tCategory C,tRate X " & _
                       "Where T.iSoundId=R.iSoundid and C.iCategoryId=R.iCategoryid and  X.iRateId=R.iRateid" & SearchBy & _
                    " order by ititle"
                Cursor.ShowWaitCursor(True)
                ' The found count is updated only when fSearchDB reports success.
                If fSearchDB(searchcode) = False Then
                    MsgBox("No records found.", Nothing, gvMsgHeader)
                Else
                    lblSearch_Found.Text = CStr(dtRecords.DefaultView.Count)
                End If
            Else
                MsgBox("No records found.", Nothing, gvMsgHeader)
            End If
            ' Reached on both paths. When pLoadRdStats gave an empty string, the wait cursor was
            ' never turned on.
            Cursor.ShowWaitCursor(False)
        End If
    End Sub

    Private Sub btnEnquire_Export_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnEnquire_Export.Click
        Try
            If dgdEnquire.CurrentRowIndex > -1 And dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 0) & "" <> "" Then
                ' Passes 0 instead of a record id, unlike the single-record export, but still
                ' requires the grid to have a row with data.
                Call gpDbExport(0)
            Else
                MsgBox("No records to export.", Nothing, gvMsgHeader)
            End If
        Catch errex As System.IndexOutOfRangeException
            MsgBox("No records to export.", Nothing, gvMsgHeader)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking a row with data makes it the current record and loads its details.
    ''' </summary>
    Private Sub dgdEnquire_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dgdEnquire.Click
        Try
            If dgdEnquire.CurrentRowIndex > -1 And dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 0) & "" <> "" Then
                gvRecordId = CInt(dgdEnquire.Item(dgdEnquire.CurrentRowIndex, 19))
                Call PopulateView(gvRecordId)
            End If
        Catch errex As System.IndexOutOfRangeException
        End Try
    End Sub

    ''' <summary>
    ''' Only a non-empty FileName replaces the stored path and the displayed image.
    ''' </summary>
    Private Sub btnDetails_Browse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDetails_Browse.Click
        Dim objOpenFileDialog As New OpenFileDialog()
        objOpenFileDialog.Filter = "(*.gif)|*.gif|(*.jpg)|*.jpg|(*.bmp)|*.bmp|All files (*.*)|*.*"
        objOpenFileDialog.InitialDirectory = ""
        objOpenFileDialog.ShowDialog()
        If objOpenFileDialog.FileName <> "" Then
            txtDetails_Path.Text = objOpenFileDialog.FileName
            Call SetImage(txtDetails_Path.Text)
        End If
    End Sub
    ''' <summary>
    ''' The new bitmap is built before the old one is disposed. If the file fails to load, the Catch
    ''' clears both the picture and the path instead of leaving a stale image.
    ''' </summary>
    Private Sub SetImage(ByVal FileToDisplay As String)
        Try
            Dim objImage As New Bitmap(FileToDisplay)
            If Not pbxDetails_Image.Image Is Nothing Then pbxDetails_Image.Image.Dispose()
            pbxDetails_Image.Image = objImage
        Catch
            If Not pbxDetails_Image.Image Is Nothing Then
                pbxDetails_Image.Image.Dispose()
                pbxDetails_Image.Image = Nothing
            End If
            txtDetails_Path.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' On success, clears the demo flag, hides the registration button and shows the version in the
    ''' about label.
    ''' </summary>
    Private Sub btn_Registration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_Registration.Click
        If fDbRegister() = True Then
            MsgBox("Thank you for registering this product. Full version activated.", Nothing, gvMsgHeader)
            gvDemoVersion = False
            btn_Registration.Visible = False
            lblAbout.Text = "Version (" & gvVersionNo & ")"
        Else
            MsgBox("Incorrect registration code.", Nothing, gvMsgHeader)
        End If
    End Sub
    ''' <summary>
    ''' Removes the image link from the record being edited. The change is saved only by Update.
    ''' </summary>
    Private Sub btnDetails_Clear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDetails_Clear.Click
        txtDetails_Path.Text = ""
        If Not pbxDetails_Image.Image Is Nothing Then
            pbxDetails_Image.Image.Dispose()
            pbxDetails_Image.Image = Nothing
        End If
    End Sub

    Private Sub mitExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mitExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The input menu is enabled only while the borrower field has focus.
    ''' </summary>
    Private Sub txtLoan_ToWhom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoan_ToWhom.GotFocus
        impMenu.Enabled = True
    End Sub

    Private Sub txtLoan_ToWhom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoan_ToWhom.LostFocus
        impMenu.Enabled = False
    End Sub

    ''' <summary>
    ''' Checks for a title, a due date (dtpDateIn) no earlier than the out date, and a borrower
    ''' name, in that order.
    ''' </summary>
    Private Sub bntLoan_Out_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bntLoan_Out.Click
        Dim strUpdateType As String
        If txtLoan_Title.Text = "" Then
            MsgBox("No details to update.", Nothing, gvMsgHeader)
            Exit Sub
        End If
        If dtpDateIn.Value < dtpDateOut.Value Then
            MsgBox("Due date cannot be smaller than out date.", Nothing, gvMsgHeader)
            Exit Sub
        End If
        If txtLoan_ToWhom.Text = "" Then
            MsgBox("Please enter To Whom details.", Nothing, gvMsgHeader)
            txtLoan_ToWhom.Focus()
            Exit Sub
        End If
        ' A record already shown as "Loaned Out" is sent as an Update, and any other status as an
        ' Insert.
        If txtLoan_Status.Text = "Loaned Out" Then
            strUpdateType = "Update"
        Else
            strUpdateType = "Insert"
        End If
        If fLoanUpdate(strUpdateType, CInt(txtLoan_RecordId.Text), txtLoan_Title.Text, txtLoan_Owner.Text, dtpDateOut.Value, dtpDateIn.Value, txtLoan_ToWhom.Text) Then
            txtLoan_Status.Text = "Loaned Out"
            ' The loan is overdue when the due date is before today. For example, due yesterday
            ' gives a DateDiff of 1 and shows the label, while due today gives 0 and hides it.
            If DateDiff(DateInterval.Day, dtpDateIn.Value.Date, Today) > 0 Then
                lblLoan_Overdue.Visible = True
            Else
                lblLoan_Overdue.Visible = False
            End If
        End If
    End Sub

End Class
