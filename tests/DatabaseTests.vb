''' <summary>
''' Checks the upgrade path on start. The test drops the version and loan tables so fCheckDbVersion
''' falls back to 1. A restart that keeps the database must then bring it to version 6, with an
''' empty tLoan and the one record kept.
''' </summary>
Public Class DatabaseTests

    <Fact>
    Public Sub StartUpgradesADatabaseWithoutVersionTable()
        StartMain()
        AddRecord("Alien", "Horror", 1979, 11, 5)
        For Each MyTable As String In {"tVersion", "tLoan", "tLoanHistory"}
            Scalar("Drop Table " & MyTable)
        Next
        Assert.Equal(1, fCheckDbVersion())

        StartMain(False)
        Assert.Equal("Database upgraded to V1.06", Boxes.Shown.First())
        Assert.Equal(6, fCheckDbVersion())
        Assert.Equal(0L, Scalar("Select Count(*) from tLoan"))
        Assert.Equal(1L, Scalar("Select Count(*) from tRecords"))
    End Sub

End Class
