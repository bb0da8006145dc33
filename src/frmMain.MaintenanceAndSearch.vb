' Drives two tabs of the main form: upkeep of the three lookup tables (category, sound, rate) and
' a search over movie records on up to three criteria. Maintenance runs as a small state machine.
' The cboMaint choice loads shared gv* globals (table, id column, text column, current id), and
' gvInputMode switches between "Browse", "Insert" and "Edit" while MaintButtonBrowse and
' MaintButtonUpdate flip the controls to match. Update and Delete later read those same globals,
' so they act on whatever the combo and list last selected. Search validates its criteria rows,
' assembles one SQL string joining tRecords to the lookup tables and hands it to fSearchDB, then
' reads the hit count from dtRecords. The Clear routines reset the tabs.
Imports System.Data.Common
Imports System.ComponentModel
Imports System.Data.SqlServerCe
Imports brarorix.DatabaseText

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Browse state: the type combo and list are usable, the text is read-only, Insert/Edit/Delete
    ''' are on and Update/Cancel are off. Setting SelectedIndex to -1 raises
    ''' lbxMaint_SelectedIndexChanged, which exits on a negative index, so gvCurrentId keeps its
    ''' last value and is not reset here.
    ''' </summary>
    Public Sub MaintButtonBrowse()
        btnMaint_Insert.Enabled = True
        btnMaint_Edit.Enabled = True
        btnMaint_Delete.Enabled = True
        btnMaint_Update.Enabled = False
        btnMaint_Cancel.Enabled = False
        txtMaint.Text = ""
        lbxMaint.SelectedIndex = -1
        txtMaint.ReadOnly = True
        cboMaint.Enabled = True
        lbxMaint.Enabled = True
        impMenu.Enabled = False
    End Sub

    ''' <summary>
    ''' Mirror of browse. Locking cboMaint and lbxMaint stops the gv* table globals and gvCurrentId
    ''' from changing mid-edit, and btnMaint_Update_Click depends on them staying fixed.
    ''' </summary>
    Public Sub MaintButtonUpdate()
        btnMaint_Insert.Enabled = False
        btnMaint_Edit.Enabled = False
        btnMaint_Delete.Enabled = False
        btnMaint_Update.Enabled = True
        btnMaint_Cancel.Enabled = True
        txtMaint.ReadOnly = False
        cboMaint.Enabled = False
        lbxMaint.Enabled = False
        impMenu.Enabled = True
    End Sub

    ''' <summary>
    ''' Index 0 of cboMaint is the entry whose handler blanks every gv table global, so inserting
    ''' there would have no target table. The text is cleared so Update writes a fresh description;
    ''' gvCurrentId still holds the last selection, but the "Insert" mode travels with it to
    ''' pUpdateDbMaintenance.
    ''' </summary>
    Private Sub btnMaint_Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaint_Insert.Click
        If cboMaint.SelectedIndex = 0 Then
            MsgBox("Please select maintenance type.", MsgBoxStyle.OkOnly, gvMsgHeader)
            cboMaint.Focus()
        Else
            gvInputMode = "Insert"
            MaintButtonUpdate()
            txtMaint.Text = ""
            txtMaint.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Abandons insert or edit without writing anything; MaintButtonBrowse also empties the text
    ''' box.
    ''' </summary>
    Private Sub btnMaint_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaint_Cancel.Click
        gvInputMode = "Browse"
        MaintButtonBrowse()
    End Sub

    ''' <summary>
    ''' The literal "&lt;NA&gt;" marks a default row that can be neither edited nor deleted, and
    ''' Delete repeats the same check. An empty box means nothing is selected, because browse mode
    ''' clears it. Edit mode keeps gvCurrentId from the list selection, so Update targets that row.
    ''' </summary>
    Private Sub btnMaint_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaint_Edit.Click
        If txtMaint.Text = "<NA>" Then
            MsgBox("Cannot edit default record.", MsgBoxStyle.OkOnly, gvMsgHeader)
        ElseIf txtMaint.Text = "" Then
            MsgBox("Please select a description to edit.", MsgBoxStyle.OkOnly, gvMsgHeader)
        Else
            gvInputMode = "Edit"
            MaintButtonUpdate()
            txtMaint.Focus()
        End If
    End Sub

    ''' <summary>
    ''' During insert or edit, fCheckRecord gets the table, id column, entered text, text column and
    ''' current id. A False result pulls focus back into txtMaint, so the user stays in the box
    ''' until it passes. The check is skipped when Cancel has focus so the edit can still be
    ''' abandoned, and an empty box is not checked here because Update rejects it.
    ''' </summary>
    Private Sub txtMaint_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaint.LostFocus
        If gvInputMode <> "Browse" And txtMaint.Text <> "" And Not (btnMaint_Cancel.Focused) Then
            If fCheckRecord(gvInputTable, gvInputIdField, txtMaint.Text, gvInputTextField, gvCurrentId) Then
            Else
                txtMaint.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The list is emptied first, then indices 1–3 map to a table and its id column; all three
    ''' share iDescription as the text column. Each branch resets gvCurrentId to 0 and the mode to
    ''' "Browse". Index 0 blanks the globals and leaves the list empty, and any index above 3 leaves
    ''' the list empty and the globals untouched.
    ''' </summary>
    Private Sub cboMaint_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMaint.SelectedIndexChanged
        lbxMaint.Items.Clear()
        Select Case cboMaint.SelectedIndex
            Case 0
                gvInputTable = ""
                gvInputIdField = ""
                gvInputTextField = ""
                gvCurrentId = 0
                gvInputMode = "Browse"
            Case 1
                gvInputTable = "tCategory"
                gvInputIdField = "iCategoryId"
                gvInputTextField = "iDescription"
                gvCurrentId = 0
                gvInputMode = "Browse"
                pLoadDBMaintenance(gvInputTable, lbxMaint)
            Case 2
                gvInputTable = "tSound"
                gvInputIdField = "iSoundId"
                gvInputTextField = "iDescription"
                gvCurrentId = 0
                gvInputMode = "Browse"
                pLoadDBMaintenance(gvInputTable, lbxMaint)
            Case 3
                gvInputTable = "tRate"
                gvInputIdField = "iRateId"
                gvInputTextField = "iDescription"
                gvCurrentId = 0
                gvInputMode = "Browse"
                pLoadDBMaintenance(gvInputTable, lbxMaint)
        End Select
    End Sub

    ''' <summary>
    ''' The guard covers both the -1 set by MaintButtonBrowse and a selection lost when the list is
    ''' cleared. The list holds only text, so the id is found again by looking up the description
    ''' with fRetrieveId.
    ''' </summary>
    Private Sub lbxMaint_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxMaint.SelectedIndexChanged
        If lbxMaint.SelectedIndex < 0 Then Exit Sub
        txtMaint.Text = lbxMaint.Items(lbxMaint.SelectedIndex)
        gvCurrentId = fRetrieveId(gvInputTable, _
                            gvInputIdField, txtMaint.Text, gvInputTextField)

    End Sub

    ''' <summary>
    ''' An empty description keeps the form in update mode. Otherwise gvInputMode tells
    ''' pUpdateDbMaintenance whether this is an insert or an edit, and the id is passed as a string.
    ''' Afterwards both the maintenance list and the matching details combo are reloaded so the
    ''' details tab shows the change at once.
    ''' </summary>
    Private Sub btnMaint_Update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaint_Update.Click
        If txtMaint.Text = "" Then
            MsgBox("Please enter description.", MsgBoxStyle.OkOnly, gvMsgHeader)
            txtMaint.Focus()
        Else
            pUpdateDbMaintenance(gvInputMode, gvInputTable, gvInputTextField, txtMaint.Text, CStr(gvCurrentId), gvInputIdField)
            Select Case gvInputTable
                Case "tCategory"
                    pLoadDBMaintenance("tCategory", lbxMaint, cboDetails_Category)
                Case "tRate"
                    pLoadDBMaintenance("tRate", lbxMaint, cboDetails_Rate)
                Case "tSound"
                    pLoadDBMaintenance("tSound", lbxMaint, cboDetails_Sound)
            End Select
            gvInputMode = "Browse"
            MaintButtonBrowse()
        End If
    End Sub

    ''' <summary>
    ''' strIdField follows the same table-to-id-column mapping that cboMaint_SelectedIndexChanged
    ''' puts in gvInputIdField.
    ''' </summary>
    Private Sub btnMaint_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaint_Delete.Click
        Dim strIdField As String
        If txtMaint.Text = "<NA>" Then
            MsgBox("Cannot delete default record.", MsgBoxStyle.OkOnly, gvMsgHeader)
        ElseIf txtMaint.Text = "" Then
            MsgBox("Please select a description to delete.", MsgBoxStyle.OkOnly, gvMsgHeader)
        Else
            If gvInputTable = "tCategory" Then
                strIdField = "iCategoryId"
            ElseIf gvInputTable = "tRate" Then
                strIdField = "iRateId"
            ElseIf gvInputTable = "tSound" Then
                strIdField = "iSoundId"
            End If
            ' The list and details combo are reloaded only when gfDBDeleteMaintRecord returns
            ' True. Browse mode is restored whatever the result.
            If gfDBDeleteMaintRecord(gvCurrentId, gvInputTable, strIdField) Then
                Select Case gvInputTable
                    Case "tCategory"
                        pLoadDBMaintenance("tCategory", lbxMaint, cboDetails_Category)
                    Case "tRate"
                        pLoadDBMaintenance("tRate", lbxMaint, cboDetails_Rate)
                    Case "tSound"
                        pLoadDBMaintenance("tSound", lbxMaint, cboDetails_Sound)
                End Select
            End If
            MaintButtonBrowse()
        End If
    End Sub

    ''' <summary>
    ''' Full reset of every tab. Setting cboMaint to 0 fires its handler, which blanks the gv table
    ''' globals. The three details combos lose their items, not just their selection, so they need
    ''' pLoadDBMaintenance again before use.
    ''' </summary>
    Public Sub ClearVisuals()
        dsMovies.Clear()
        cboEnquire_Type.SelectedIndex = 0
        cboMaint.SelectedIndex = 0
        lbxMaint.Items.Clear()
        cboDetails_Category.Items.Clear()
        cboDetails_Rate.Items.Clear()
        cboDetails_Sound.Items.Clear()
        ClearSearch()
        ClearViewDetails()
    End Sub

    ''' <summary>
    ''' The combos go to -1, which deselects but keeps their items. The picture is disposed before
    ''' being dropped to release the bitmap's resources, and the Nothing check avoids calling
    ''' Dispose on an empty box.
    ''' </summary>
    Public Sub ClearViewDetails()
        txtDetails_Title.Text = ""
        txtDetails_Director.Text = ""
        txtDetails_Producer.Text = ""
        cboDetails_Category.SelectedIndex = -1
        cboDetails_Rate.SelectedIndex = -1
        cboDetails_Sound.SelectedIndex = -1
        txtDetails_Released.Text = ""
        txtDetails_Year.Text = ""
        txtDetails_Play.Text = ""
        txtDetails_Cost.Text = ""
        txtDetails_Earnings.Text = ""
        txtDetails_Actors.Text = ""
        txtDetails_Awards.Text = ""
        txtDetails_Nominations.Text = ""
        nudDetails_Awards.Value = 0
        nudDetails_Nominations.Value = 0
        txtDetails_Search.Text = ""
        txtDetails_Remarks.Text = ""
        txtDetails_Path.Text = ""
        If pbxDetails_Image.Image IsNot Nothing Then
            pbxDetails_Image.Image.Dispose()
            pbxDetails_Image.Image = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Index 0 in each field combo is the "no field" entry that the search validation treats as an
    ''' unused row. The sort combo goes back to its index-16 entry, and the found count shows "0".
    ''' </summary>
    Private Sub ClearSearch()
        cboSearch_Fields1.SelectedIndex = 0
        cboSearch_Fields2.SelectedIndex = 0
        cboSearch_Fields3.SelectedIndex = 0
        cboSearch_Type1.SelectedIndex = 0
        cboSearch_Type2.SelectedIndex = 0
        cboSearch_Type3.SelectedIndex = 0
        txtSearch_Text1.Text = ""
        txtSearch_Text2.Text = ""
        txtSearch_Text3.Text = ""
        lblSearch_Found.Text = "0"
        cboSearch_Order.SelectedIndex = 16
        ClearViewDetails()

    End Sub

    ''' <summary>
    ''' Also handles btnEnquire_Refresh, so Refresh reruns the current criteria. The ElseIf chain
    ''' stops at the first failing check, shows its message and focuses the offending control, and
    ''' nothing is queried. Row 1 is required. Rows 2 and 3 are optional, but their field and text
    ''' must be both set or both empty. Field indices 3, 5, 7, 9, 10 and 18 are the numeric columns:
    ''' their text must pass IsNumeric, and they reject operator indices 0, 3 and 6.
    ''' </summary>
    Private Sub btnSearch_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch_Search.Click, btnEnquire_Refresh.Click
        'work around searching on lookup id
        Dim strField, strfield2, strOprStr As String

        If cboSearch_Fields1.SelectedIndex = 0 Then
            MsgBox("Select field to search on (1).", MsgBoxStyle.OkOnly, _
                   gvMsgHeader)
            cboSearch_Fields1.Focus()
        ElseIf txtSearch_Text1.Text = "" And cboSearch_Fields1.SelectedIndex > 0 Then
            MsgBox("Enter search criteria (1).", MsgBoxStyle.OkOnly, _
                   gvMsgHeader)
            txtSearch_Text1.Focus()
        ElseIf cboSearch_Fields2.SelectedIndex = 0 And Not (txtSearch_Text2.Text = "") Then
            MsgBox("Select field to search on (2).", MsgBoxStyle.OkOnly, _
                   gvMsgHeader)

            cboSearch_Fields2.Focus()
        ElseIf cboSearch_Fields2.SelectedIndex > 0 And txtSearch_Text2.Text = "" Then
            MsgBox("Enter search criteria (2).", MsgBoxStyle.OkOnly, _
                   gvMsgHeader)
            txtSearch_Text2.Focus()
        ElseIf cboSearch_Fields3.SelectedIndex = 0 And Not (txtSearch_Text3.Text = "") Then
            MsgBox("Select field to search on (3).", MsgBoxStyle.OkOnly, _
                   gvMsgHeader)
            cboSearch_Fields3.Focus()
        ElseIf cboSearch_Fields3.SelectedIndex > 0 And txtSearch_Text3.Text = "" Then
            MsgBox("Enter search criteria (3).", MsgBoxStyle.OkOnly, _
                   gvMsgHeader)
            txtSearch_Text3.Focus()
            'numeric type checks
        ElseIf IsNumeric(txtSearch_Text1.Text) = False And _
        (cboSearch_Fields1.SelectedIndex = 3 Or _
        cboSearch_Fields1.SelectedIndex = 5 Or _
        cboSearch_Fields1.SelectedIndex = 7 Or _
        cboSearch_Fields1.SelectedIndex = 9 Or _
        cboSearch_Fields1.SelectedIndex = 10 Or _
        cboSearch_Fields1.SelectedIndex = 18) Then
            MsgBox("search criteria must be a numeric value (1).", MsgBoxStyle.OkOnly, _
                               gvMsgHeader)
            txtSearch_Text1.Focus()
        ElseIf IsNumeric(txtSearch_Text2.Text) = False And _
                (cboSearch_Fields2.SelectedIndex = 3 Or _
        cboSearch_Fields2.SelectedIndex = 5 Or _
        cboSearch_Fields2.SelectedIndex = 7 Or _
        cboSearch_Fields2.SelectedIndex = 9 Or _
        cboSearch_Fields2.SelectedIndex = 10 Or _
        cboSearch_Fields2.SelectedIndex = 18) Then
            MsgBox("search criteria must be a numeric value (2).", MsgBoxStyle.OkOnly, _
                               gvMsgHeader)
            txtSearch_Text2.Focus()
        ElseIf IsNumeric(txtSearch_Text3.Text) = False And _
        (cboSearch_Fields3.SelectedIndex = 3 Or _
        cboSearch_Fields3.SelectedIndex = 5 Or _
        cboSearch_Fields3.SelectedIndex = 7 Or _
        cboSearch_Fields3.SelectedIndex = 9 Or _
        cboSearch_Fields3.SelectedIndex = 10 Or _
        cboSearch_Fields3.SelectedIndex = 18) Then
            MsgBox("search criteria must be a numeric value (3).", MsgBoxStyle.OkOnly, _
                               gvMsgHeader)
            txtSearch_Text3.Focus()
            'non-numeric type checks
        ElseIf (cboSearch_Fields1.SelectedIndex = 3 Or _
                    cboSearch_Fields1.SelectedIndex = 5 Or _
                    cboSearch_Fields1.SelectedIndex = 7 Or _
                    cboSearch_Fields1.SelectedIndex = 9 Or _
                    cboSearch_Fields1.SelectedIndex = 10 Or _
                    cboSearch_Fields1.SelectedIndex = 18) And _
        (cboSearch_Type1.SelectedIndex = 0 Or _
        cboSearch_Type1.SelectedIndex = 3 Or _
        cboSearch_Type1.SelectedIndex = 6) Then
            ' Type indices 0, 3 and 6 are the pattern operators whose strOprStr opens a quote that
            ' only the text branch below closes with %'. A numeric operand is emitted unquoted, so
            ' pairing one with a pattern operator would leave the quote unclosed.
            MsgBox("[Contain, Like, Not Like] cannot be used with numeric searches.", MsgBoxStyle.OkOnly, _
                               gvMsgHeader)
            cboSearch_Type1.Focus()
        ElseIf (cboSearch_Fields2.SelectedIndex = 3 Or _
                    cboSearch_Fields2.SelectedIndex = 5 Or _
                    cboSearch_Fields2.SelectedIndex = 7 Or _
                    cboSearch_Fields2.SelectedIndex = 9 Or _
                    cboSearch_Fields2.SelectedIndex = 10 Or _
                    cboSearch_Fields2.SelectedIndex = 18) And _
        (cboSearch_Type2.SelectedIndex = 0 Or _
        cboSearch_Type2.SelectedIndex = 3 Or _
        cboSearch_Type2.SelectedIndex = 6) Then
            MsgBox("[Contain, Like, Not Like] cannot be used with numeric searches.", MsgBoxStyle.OkOnly, _
                               gvMsgHeader)
            cboSearch_Type2.Focus()
        ElseIf (cboSearch_Fields3.SelectedIndex = 3 Or _
                    cboSearch_Fields3.SelectedIndex = 5 Or _
                    cboSearch_Fields3.SelectedIndex = 7 Or _
                    cboSearch_Fields3.SelectedIndex = 9 Or _
                    cboSearch_Fields3.SelectedIndex = 10 Or _
                    cboSearch_Fields3.SelectedIndex = 18) And _
            (cboSearch_Type3.SelectedIndex = 0 Or _
            cboSearch_Type3.SelectedIndex = 3 Or _
            cboSearch_Type3.SelectedIndex = 6) Then
            MsgBox("[Contain, Like, Not Like] cannot be used with numeric searches.", MsgBoxStyle.OkOnly, _
                               gvMsgHeader)
            cboSearch_Type3.Focus()
        Else
            ' Old results are cleared before the new query runs, and the found label is blanked
            ' until a count is known.
            dsMovies.Clear()
            cboEnquire_Type.SelectedIndex = 0
            lblSearch_Found.Text = ""
            ' The column name is the field combo's display text with "R.i" prefixed, so entries
            ' must match tRecords column names without the i. For example, "Title" becomes
            ' R.iTitle. Category, Sound and Rating are sent to the joined table's iDescription, so
            ' those searches compare text rather than ids.
            strField = "R.i" & cboSearch_Fields1.Text
            'work around searching for FK fields
            If strField = "R.iCategory" Then
                strField = "C.iDescription"
            ElseIf strField = "R.iSound" Then
                strField = "T.iDescription"
            ElseIf strField = "R.iRating" Then
                strField = "X.iDescription"
            End If

            ' An implicit inner join on the three lookup ids, so a record without a matching
            ' lookup row never appears. The lookup descriptions come back under the aliases
            ' iSoundDescription, iCategoryDescription and iRateDescription. The string ends with
            ' the first column name, ready for its operator and operand.
            Dim strQuery As String = "Select R.*,T.iDescription iSoundDescription," & _
            "C.iDescription iCategoryDescription,X.iDescription iRateDescription" & _
            " From tRecords R,tSound T,tCategory C,tRate X" & _
            " Where T.iSoundId=R.iSoundid and C.iCategoryId=R.iCategoryid" & _
            " and  X.iRateId=R.iRateid and " & strField

            ' Maps the type index to SQL. 0 is contains (Like '%…%'), 3 is begins-with (Like
            ' '…%'), 6 is not-begins-with, and 1, 2, 4 and 5 are =, >, < and <>. For example, type
            ' 0 with text war on Title gives R.iTitle Like '%war%'.
            Select Case cboSearch_Type1.SelectedIndex
                Case 0
                    strOprStr = " Like '%"
                Case 1
                    strOprStr = " = "
                Case 2
                    strOprStr = " > "
                Case 3
                    strOprStr = " Like '"
                Case 4
                    strOprStr = " < "
                Case 5
                    strOprStr = " <> "
                Case 6
                    strOprStr = " not like '"

            End Select
            ' There are three operand forms. Numeric columns use NumericLiteral, unquoted. Pattern
            ' operators take the text with each ' doubled and then close with %'. All other
            ' comparisons quote the text. For example, O'Hara with type 1 gives = 'O''Hara'.
            If cboSearch_Fields1.SelectedIndex = 3 Or _
            cboSearch_Fields1.SelectedIndex = 5 Or _
            cboSearch_Fields1.SelectedIndex = 7 Or _
            cboSearch_Fields1.SelectedIndex = 9 Or _
            cboSearch_Fields1.SelectedIndex = 10 Or _
            cboSearch_Fields1.SelectedIndex = 18 Then
                strQuery = strQuery & strOprStr & " " & NumericLiteral(txtSearch_Text1.Text)
            ElseIf cboSearch_Type1.SelectedIndex = 0 _
                Or cboSearch_Type1.SelectedIndex = 3 _
                Or cboSearch_Type1.SelectedIndex = 6 Then
                strQuery = strQuery & strOprStr & Replace(txtSearch_Text1.Text, "'", "''") & "%'"
            Else
                strQuery = strQuery & strOprStr & " '" & Replace(txtSearch_Text1.Text, "'", "''") & "'"
            End If

            ' Rows 2 and 3 repeat the row-1 steps and are joined with " and ", so every criterion
            ' must hold; there is no OR.
            If cboSearch_Fields2.SelectedIndex > 0 Then
                strField = "R.i" & cboSearch_Fields2.Text
                If strField = "R.iCategory" Then
                    strField = "C.iDescription"
                ElseIf strField = "R.iSound" Then
                    strField = "T.iDescription"
                ElseIf strField = "R.iRating" Then
                    strField = "X.iDescription"
                End If
                strQuery = strQuery & " and " & strField
                Select Case cboSearch_Type2.SelectedIndex
                    Case 0
                        strOprStr = " Like '%"
                    Case 1
                        strOprStr = " = "
                    Case 2
                        strOprStr = " > "
                    Case 3
                        strOprStr = " Like '"
                    Case 4
                        strOprStr = " < "
                    Case 5
                        strOprStr = " <> "
                    Case 6
                        strOprStr = " not like '"
                End Select
                If cboSearch_Fields2.SelectedIndex = 3 Or _
                cboSearch_Fields2.SelectedIndex = 5 Or _
                cboSearch_Fields2.SelectedIndex = 7 Or _
                cboSearch_Fields2.SelectedIndex = 9 Or _
                cboSearch_Fields2.SelectedIndex = 10 Or _
                cboSearch_Fields2.SelectedIndex = 18 Then
                    strQuery = strQuery & strOprStr & " " & NumericLiteral(txtSearch_Text2.Text)
                ElseIf cboSearch_Type2.SelectedIndex = 0 _
                Or cboSearch_Type2.SelectedIndex = 3 _
                Or cboSearch_Type2.SelectedIndex = 6 Then
                    strQuery = strQuery & strOprStr & Replace(txtSearch_Text2.Text, "'", "''") & "%'"
                Else
                    strQuery = strQuery & strOprStr & " '" & Replace(txtSearch_Text2.Text, "'", "''") & "'"
                End If
            End If
            If cboSearch_Fields3.SelectedIndex > 0 Then
                strField = "R.i" & cboSearch_Fields3.Text
                If strField = "R.iCategory" Then
                    strField = "C.iDescription"
                ElseIf strField = "R.iSound" Then
                    strField = "T.iDescription"
                ElseIf strField = "R.iRating" Then
                    strField = "X.iDescription"
                End If
                strQuery = strQuery & " and " & strField
                Select Case cboSearch_Type3.SelectedIndex
                    Case 0
                        strOprStr = " Like '%"
                    Case 1
                        strOprStr = " = "
                    Case 2
                        strOprStr = " > "
                    Case 3
                        strOprStr = " Like '"
                    Case 4
                        strOprStr = " < "
                    Case 5
                        strOprStr = " <> "
                    Case 6
                        strOprStr = " not like '"
                End Select
                If cboSearch_Fields3.SelectedIndex = 3 Or _
                cboSearch_Fields3.SelectedIndex = 5 Or _
                cboSearch_Fields3.SelectedIndex = 7 Or _
                cboSearch_Fields3.SelectedIndex = 9 Or _
                cboSearch_Fields3.SelectedIndex = 10 Or _
                cboSearch_Fields3.SelectedIndex = 18 Then
                    strQuery = strQuery & strOprStr & " " & NumericLiteral(txtSearch_Text3.Text)
                ElseIf cboSearch_Type3.SelectedIndex = 0 _
                Or cboSearch_Type3.SelectedIndex = 3 _
                Or cboSearch_Type3.SelectedIndex = 6 Then
                    strQuery = strQuery & strOprStr & Replace(txtSearch_Text3.Text, "'", "''") & "%'"
                Else
                    strQuery = strQuery & strOprStr & " '" & Replace(txtSearch_Text3.Text, "'", "''") & "'"
                End If
            End If
            ' The sort column is mapped the same way, so sorting by Category orders by
            ' C.iDescription, the text, not the id.
            strfield2 = "R.i" & cboSearch_Order.Text
            'work around searching for FK fields
            If strfield2 = "R.iCategory" Then
                strfield2 = "C.iDescription"
            ElseIf strfield2 = "R.iSound" Then
                strfield2 = "T.iDescription"
            ElseIf strfield2 = "R.iRating" Then
                strfield2 = "X.iDescription"
            End If
            strQuery = strQuery & " Order by " & strfield2
            ' The wait cursor covers only the query. The count comes from dtRecords.DefaultView,
            ' the rows the view exposes.
            Cursor.ShowWaitCursor(True)
            If fSearchDB(strQuery) = False Then
                MsgBox("No records found.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Else
                lblSearch_Found.Text = CStr(dtRecords.DefaultView.Count)
                cboEnquire_Type.SelectedIndex = 0
            End If
            Cursor.ShowWaitCursor(False)
            impMenu.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' CDbl parses with the current culture, and the invariant "R" format writes the value back
    ''' with a '.' separator and round-trip digits. So 2,5 typed under a comma-decimal culture
    ''' reaches SQL as 2.5. CDbl throws on text that is not numeric, which is why the IsNumeric
    ''' checks run first.
    ''' </summary>
    Private Function NumericLiteral(ByVal value As String) As String
        Return CDbl(value).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Drops the results and resets every criterion. ClearSearch also blanks the details panel.
    ''' </summary>
    Private Sub btnSearch_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch_Cancel.Click
        dsMovies.Clear()
        cboEnquire_Type.SelectedIndex = 0
        impMenu.Enabled = False
        ClearSearch()
    End Sub

    ''' <summary>
    ''' impMenu is enabled only here and in MaintButtonUpdate; browse mode, a completed search and
    ''' search cancel all switch it off.
    ''' </summary>
    Private Sub txtSearch_Text1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch_Text1.GotFocus
        impMenu.Enabled = True
    End Sub
End Class
