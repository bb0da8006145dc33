''' <summary>
''' Lets the user choose a text file and a field separator, then hands both to
''' DatabaseText.pReadFileToDB together with one flag per ticked checkbox. The Import and Test
''' buttons pass the same arguments in the same order and differ only in the third argument: False
''' for Import, True for Test. Load must run first, because the Import handler decides what to do by
''' comparing the action button's caption with "Import".
''' </summary>
Public Class frmImport

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "   v  * * * * Form Load and Unload * * * *  v"

    Private Sub frmImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Import / Export Tab
        btnInOut_Act.Text = "Import"
        btnInOut_File.Text = "Open File"
        ' The Test button starts visible, so a file can be checked before it is loaded.
        btnInOut_Test.Visible = True

    End Sub

#End Region

#Region "   v  * * * * Panel: Import / Export Tab * * * *  v"

    ''' <summary>
    ''' Only .txt files are offered, and browsing starts at the root of drive C.
    ''' </summary>
    Private Sub btnInOut_File_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInOut_File.Click
        Dim dlgFile As New OpenFileDialog

        dlgFile.Filter = "(*.txt)|*.txt"
        dlgFile.InitialDirectory = "c:\"
        dlgFile.ShowDialog()
        ' The dialog result is not checked, so the path box takes whatever FileName holds,
        ' including after a cancel; the action handlers then reject an empty path.
        txtInOut_Path.Text = dlgFile.FileName

    End Sub

    Private Sub btnInOut_Act_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInOut_Act.Click

        ' Checks run in order: path (only while the caption is "Import"), then separator, then the
        ' import itself. With a path set but no separator, the user sees the separator message and
        ' the combo box gets focus.
        If txtInOut_Path.Text = "" And btnInOut_Act.Text = "Import" Then
            MsgBox("Please select file to import.", MsgBoxStyle.OkOnly, gvMsgHeader)
        ElseIf cboInOut_Seperator.Text = "" Then
            MsgBox("Please select file seperator.", MsgBoxStyle.OkOnly, gvMsgHeader)
            cboInOut_Seperator.Focus()
        ElseIf btnInOut_Act.Text = "Import" Then
            'Import new text file
            DatabaseText.pReadFileToDB(txtInOut_Path.Text, cboInOut_Seperator.Text, False, _
                                   cbxInOut_Title.Checked, cbxInOut_Director.Checked, cbxInOut_Producer.Checked, _
                                   cbxInOut_Actors.Checked, cbxInOut_Category.Checked, cbxInOut_Released.Checked, _
                                   cbxInOut_Sound.Checked, cbxInOut_Rate.Checked, cbxInOut_Year.Checked, _
                                   cbxInOut_Play.Checked, cbxInOut_Cost.Checked, cbxInOut_Earn.Checked, _
                                   cbxInOut_Awards.Checked, cbxInOut_AwardsNo.Checked, cbxInOut_Nominations.Checked, _
                                   cbxInOut_NominationsNo.Checked, cbxInOut_Search.Checked, cbxInOut_Remarks.Checked, _
                                   cbxInOut_Image.Checked)

        End If

    End Sub

    Private Sub btnInOut_Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInOut_Test.Click

        ' Same checks as Import, but the path is always required.
        If txtInOut_Path.Text = "" Then
            MsgBox("Please select file to test.", MsgBoxStyle.OkOnly, gvMsgHeader)
        ElseIf cboInOut_Seperator.Text = "" Then
            MsgBox("Please select file seperator.", MsgBoxStyle.OkOnly, gvMsgHeader)
            cboInOut_Seperator.Focus()
        Else
            'Test only
            DatabaseText.pReadFileToDB(txtInOut_Path.Text, cboInOut_Seperator.Text, True, _
                                   cbxInOut_Title.Checked, cbxInOut_Director.Checked, cbxInOut_Producer.Checked, _
                                   cbxInOut_Actors.Checked, cbxInOut_Category.Checked, cbxInOut_Released.Checked, _
                                   cbxInOut_Sound.Checked, cbxInOut_Rate.Checked, cbxInOut_Year.Checked, _
                                   cbxInOut_Play.Checked, cbxInOut_Cost.Checked, cbxInOut_Earn.Checked, _
                                   cbxInOut_Awards.Checked, cbxInOut_AwardsNo.Checked, cbxInOut_Nominations.Checked, _
                                   cbxInOut_NominationsNo.Checked, cbxInOut_Search.Checked, cbxInOut_Remarks.Checked, _
                                   cbxInOut_Image.Checked)
        End If

    End Sub

#End Region

End Class
