''' <summary>
''' The loan grid's data, filled by fSearchLoanDB.
''' </summary>
Module loan

    Public dsLoan As New DataSet
    Public dtLoan As DataTable = dsLoan.Tables.Add("tLoan")

End Module
