Public Class frmDB

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "   v  * * * * Form Load and Unload * * * *  v"

    Private Sub frmDB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Database Stats
        pLoadDbStats(lblDB_Size, lblDB_Records, txtDB_Path)

    End Sub

#End Region

#Region "   v  * * * * Panel: Database Options * * * *  v"

    Private Sub btnDB_Compact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDB_Compact.Click
        ' The check box selects whether a bk_ copy is kept before compacting.
        pCompactDb(cbxDB_Backup.Checked)
        pLoadDbStats(lblDB_Size, lblDB_Records, txtDB_Path)

    End Sub

    Private Sub btnDB_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDB_Delete.Click
        If MsgBox("This action will delete all records." & Chr(13) & "Ok to continue?", MsgBoxStyle.YesNo, gvMsgHeader) = MsgBoxResult.Yes Then
            pDeleteDB()
        End If
        pLoadDbStats(lblDB_Size, lblDB_Records, txtDB_Path)

    End Sub

    Private Sub btnDB_Path_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDB_Path.Click
        gpDBPath()
        pLoadDbStats(lblDB_Size, lblDB_Records, txtDB_Path)

    End Sub

    Private Sub btnDB_Default_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDB_Default.Click
        ' gpDBDefaultPath asks for confirmation itself.
        gpDBDefaultPath()
        pLoadDbStats(lblDB_Size, lblDB_Records, txtDB_Path)

    End Sub

#End Region

End Class
