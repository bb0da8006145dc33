Public Class MainTests

    <Fact>
    Public Sub FirstStartCreatesTheDatabaseAndSecondStartOpensIt()
        Dim MyForm As frmMain = StartMain()
        Assert.Equal({"Database upgraded to V1.06", "You have 30 days remaining to try this software."}, Boxes.Shown)
        Assert.Equal("Trial Version (1.06)", MyForm.lblAbout.Text)
        Assert.Equal(Folder & "data.sdf", gvCurrentDatabase)
        Assert.Contains("Action", MyForm.cboDetails_Category.Items.Cast(Of String)())
        MyForm.Close()

        MyForm = StartMain(False)
        Assert.Equal({"You have 30 days remaining to try this software."}, Boxes.Shown)
        Assert.Equal(6, fCheckDbVersion())
        MyForm.Close()
    End Sub

End Class
