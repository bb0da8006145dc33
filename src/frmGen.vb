Public Class frmGen

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "   v  * * * * Form Load and Unload * * * *  v"

    Private Sub frmGen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MyField As String

        ' The field lists follow gvField in order, so SelectedIndex is the index into gvField
        ' and gvType that gfReport expects.
        For Each MyField In gvField
            cboGen_Ser1.Items.Add(MyField)
            cboGen_Ser2.Items.Add(MyField)
            cboGen_Grp.Items.Add(MyField)
        Next
        cboGen_Cal1.SelectedIndex = 1
        cboGen_Cal2.SelectedIndex = 0
        cboGen_Ser1.SelectedIndex = 0
        cboGen_Ser2.SelectedIndex = 0
        cboGen_Grp.SelectedIndex = 0

    End Sub

#End Region

#Region "   v  * * * * Panel: Report Generator * * * *  v"

    Private Sub btnGen_Run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGen_Run.Click
        Dim MyItem As ListViewItem
        Dim mySub As Short

        If gfReport(0, "", "", cboGen_Cal1.Text, cboGen_Ser1.SelectedIndex, cboGen_Cal2.Text, cboGen_Ser2.SelectedIndex, cboGen_Grp.SelectedIndex) Then
            ' Slots 1 to 10 are shown as rows A to J, the same rows gpDbExportRp writes.
            lvwGen.Items.Clear()
            For mySub = 1 To 10
                MyItem = New ListViewItem(Mid("ABCDEFGHIJ", mySub, 1))
                MyItem.SubItems.Add(gvReport2(mySub))
                MyItem.SubItems.Add(gvReport1(1, mySub))
                MyItem.SubItems.Add(gvReport1(2, mySub))
                lvwGen.Items.Add(MyItem)
            Next
        End If

    End Sub

    Private Sub btnGen_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGen_Export.Click
        gpDbExportRp()

    End Sub

#End Region

End Class
