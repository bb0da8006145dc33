' Drives the loan tab of the main form: it lists loan records in the dgdLoan grid, steps through
' them, and copies the selected row into edit fields so the loan can be cancelled or marked
' returned. The list buttons build a SQL query sorted by the sort combo, pass it to fSearchLoanDB,
' and store the view's row count in lblLoan_Found. Navigation buttons and grid clicks move
' dgdLoan.CurrentRowIndex and then call lPopulateFields. Cancel and return act on those fields,
' remove the grid row and lower the count. Navigation limits come from lblLoan_Found, so that
' count must stay in step with the grid.
Imports brarorix.DatabaseText
Imports brarorix.Declarations

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Loan "

#Region " Buttons & Menues "
    ''' <summary>
    ''' An empty title means no row has been loaded, and a status of "Available" means the loan was
    ''' already cleared, so nothing is sent to the database in either case.
    ''' </summary>
    Private Sub btnLoan_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoan_Cancel.Click

        Dim vloan As Integer

        If txtLoan_Title.Text = "" Then
            MsgBox("No details to cancel.", MsgBoxStyle.OKOnly, gvMsgHeader)
            Exit Sub
        End If
        If txtLoan_Status.Text = "Available" Then
            MsgBox("This record is not loaned out.", MsgBoxStyle.OKOnly, gvMsgHeader)
            Exit Sub
        End If


        ' The form changes only if fLoanDelete succeeds. The count is read back from its label,
        ' lowered by one and kept at zero or above, so "3" becomes 2.
        If fLoanDelete(txtLoan_RecordId.Text) Then

            txtLoan_Status.Text = "Available"
            lblLoan_Overdue.Visible = False
            gpRemoveRow(txtLoan_RecordId.Text)
            vloan = lblLoan_Found.Text
            vloan = vloan - 1
            If vloan < 0 Then vloan = 0
            lblLoan_Found.Text = vloan

            ' The title and record id stay on screen, but the "Available" status blocks a second
            ' cancel or return on the same record.
            txtLoan_ToWhom.Text = ""
            dtpDateIn.Value = Today
            dtpDateOut.Value = Today
            lblLoan_Overdue.Visible = False


        End If

    End Sub
    Private Sub btnLoan_Returned_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoan_Returned.Click

        Dim vLoan As Integer

        If txtLoan_Title.Text = "" Then
            MsgBox("No details to update.", MsgBoxStyle.OKOnly, gvMsgHeader)
            Exit Sub
        End If
        If txtLoan_Status.Text = "Available" Then
            MsgBox("This record is not loaned out.", MsgBoxStyle.OKOnly, gvMsgHeader)
            Exit Sub
        End If

        ' The single-line If ends with ": Exit Sub", so a due date of the 5th with an out date of
        ' the 10th shows the message and stops.
        If dtpDateIn.Value < dtpDateOut.Value Then _
        MsgBox("Due date cannot be smaller than out date." _
                , MsgBoxStyle.OKOnly, gvMsgHeader) : Exit Sub

        If txtLoan_ToWhom.Text = "" Then
            MsgBox("Please enter To Whom details.", MsgBoxStyle.OKOnly, gvMsgHeader)
            txtLoan_ToWhom.Focus()
            Exit Sub
        End If

        ' fLoanReturn gets the record id, title, owner, both dates and borrower. On success the
        ' form is updated the same way as in cancel.
        If fLoanReturn(txtLoan_RecordId.Text, txtLoan_Title.Text, txtLoan_Owner.Text, dtpDateOut.Value, dtpDateIn.Value, txtLoan_ToWhom.Text) Then

            txtLoan_Status.Text = "Available"
            lblLoan_Overdue.Visible = False
            gpRemoveRow(txtLoan_RecordId.Text)
            vLoan = lblLoan_Found.Text
            vLoan = vLoan - 1
            If vLoan < 0 Then vLoan = 0
            lblLoan_Found.Text = vLoan

            txtLoan_ToWhom.Text = ""
            dtpDateIn.Value = Today
            dtpDateOut.Value = Today
            lblLoan_Overdue.Visible = False

        End If

    End Sub

    ' Record Navigation
    Private Sub btnLoan_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoan_Start.Click

        If CInt(lblLoan_Found.Text) > 0 Then
            dgdLoan.CurrentRowIndex = 0
            lPopulateFields()
        End If

    End Sub
    Private Sub btnLoan_prior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoan_prior.Click

        ' Row 0 is the first row, so Prior stops there.
        If dgdLoan.CurrentRowIndex <= 0 Then Exit Sub
        dgdLoan.CurrentRowIndex = dgdLoan.CurrentRowIndex - 1
        lPopulateFields()

    End Sub
    Private Sub btnLoan_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoan_Next.Click

        ' The last index is the count minus one. With 3 records found, Next stops at row 2.
        If dgdLoan.CurrentRowIndex >= CInt(lblLoan_Found.Text) - 1 Then Exit Sub
        dgdLoan.CurrentRowIndex = dgdLoan.CurrentRowIndex + 1
        lPopulateFields()

    End Sub
    Private Sub btnLoan_End_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoan_End.Click

        If CInt(lblLoan_Found.Text) > 0 Then
            dgdLoan.CurrentRowIndex = CInt(lblLoan_Found.Text) - 1
            lPopulateFields()
        End If


    End Sub

    Private Sub bntGrid_Loaned_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntGrid_Loaned.Click

        Dim vSql As String

        ' The count is reset to "0" before the search, so a failed search leaves zero and Start
        ' and End do nothing.
        vSql = "Select * from tLoan Order by " & fSortBy(cboLoan_Sort.SelectedIndex)
        lblLoan_Found.Text = "0"
        lblLoan_SearchType.Text = "Listed : All Loaned Records"
        If fSearchLoanDB(vSql, False) Then
            lblLoan_Found.Text = loan.dtLoan.DefaultView.Count
        End If
    End Sub
    Private Sub bntGrid_Orverdue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntGrid_Orverdue.Click

        Dim vSql As String

        ' The query has one "?" placeholder compared with iDateIn, and it passes True to
        ' fSearchLoanDB where the full list passes False.
        vSql = "Select * from tLoan" & " Where iDateIn<?" & " Order by " & fSortBy(cboLoan_Sort.SelectedIndex)
        lblLoan_Found.Text = "0"
        lblLoan_SearchType.Text = "Listed : Overdue Records"
        If fSearchLoanDB(vSql, True) Then
            lblLoan_Found.Text = loan.dtLoan.DefaultView.Count
        End If
    End Sub


    ''' <summary>
    ''' Reads cboLoan_Sort.SelectedIndex directly and maps 0 to 5 onto tLoan columns. For any other
    ''' index no Case matches and the result is Nothing.
    ''' </summary>
    Private Function fSortBy(ByVal MyIndex) As String
        Select Case cboLoan_Sort.SelectedIndex
            Case 0
                fSortBy = "iTitle"
            Case 1
                fSortBy = "iOwner"
            Case 2
                fSortBy = "iToWhom"
            Case 3
                fSortBy = "iDateOut"
            Case 4
                fSortBy = "iDateIn"
            Case 5
                fSortBy = "iRecordId"
        End Select
    End Function
#End Region

#Region " DatagridClick "
    Private Sub dgdLoan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgdLoan.Click

        Try

            ' Appending "" turns an empty cell into a string for the test. And evaluates both
            ' sides, so an empty grid can throw IndexOutOfRangeException, which is caught and
            ' ignored.
            If dgdLoan.CurrentRowIndex > -1 And dgdLoan(dgdLoan.CurrentRowIndex, 0) & "" <> "" Then
                lPopulateFields()
            End If

        Catch ex As IndexOutOfRangeException

        End Try


    End Sub
    ''' <summary>
    ''' Grid columns 0 to 5 hold title, owner, borrower, out date, due date and record id. Every
    ''' listed row is a loan, so the status is set to "Loaned Out".
    ''' </summary>
    Private Sub lPopulateFields()
        txtLoan_Title.Text = dgdLoan(dgdLoan.CurrentRowIndex, 0)
        txtLoan_Owner.Text = dgdLoan(dgdLoan.CurrentRowIndex, 1)
        txtLoan_ToWhom.Text = dgdLoan(dgdLoan.CurrentRowIndex, 2)
        dtpDateOut.Value = dgdLoan(dgdLoan.CurrentRowIndex, 3)
        dtpDateIn.Value = dgdLoan(dgdLoan.CurrentRowIndex, 4)
        txtLoan_RecordId.Text = dgdLoan(dgdLoan.CurrentRowIndex, 5)
        txtLoan_Status.Text = "Loaned Out"

        ' A positive day difference means the due date is before today. Due yesterday gives 1 and
        ' shows the label, while due today gives 0 and hides it.
        If DateDiff(DateInterval.Day, dtpDateIn.Value.Date, Today) > 0 Then
            lblLoan_Overdue.Visible = True
        Else
            lblLoan_Overdue.Visible = False
        End If


    End Sub
#End Region

    Private Sub bntGrid_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntGrid_Export.Click

        Try
            ' Uses the same row check as a grid click, and the caught exception gives the same
            ' message as an empty first cell.
            If dgdLoan.CurrentRowIndex > -1 And dgdLoan(dgdLoan.CurrentRowIndex, 0) & "" <> "" Then
                gpDbLoanExport(0)
            Else
                MsgBox("No records to export.", MsgBoxStyle.OKOnly, gvMsgHeader)
            End If
        Catch ex As System.IndexOutOfRangeException
            MsgBox("No records to export.", MsgBoxStyle.OKOnly, gvMsgHeader)
        End Try

    End Sub

    Private Sub mitReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitReport.Click
        ' Each click opens a new, non-modal report window.
        Dim frmReport As New frmGen
        frmReport.Show()
    End Sub

#End Region

End Class
