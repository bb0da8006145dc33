''' <summary>
''' Globals that the forms and DatabaseText read and set.
''' </summary>
Module Declarations

    Public gvMsgHeader As String = "Selnorex Movies"
    Public gvVersionNo As String = "1.06"
    Public gvDBVersionNo As Short = 6
    Public gvDemoVersion As Boolean = True
    Public gvDemoTimeLeft As Integer
    Public gvDemoTimeLimit As Integer = 30
    Public gvUrl As String = "www.vendor.example"
    Public gvSeperator As String = ","

    ' The vendor's registration codes and the marks stored for them are not part of this
    ' program. Each is made new at every start, so no typed answer and no stored mark equals one.
    Public gvSerialA As String = Guid.NewGuid().ToString()
    Public gvSerialB As String = Guid.NewGuid().ToString()
    Public gvSerialC As String = Guid.NewGuid().ToString()
    Public gvSerial1 As String = Guid.NewGuid().ToString()
    Public gvSerial2 As String = Guid.NewGuid().ToString()
    Public gvSerial3 As String = Guid.NewGuid().ToString()

    Public gvApplicationPath As String
    Public gvCurrentFolder As String
    Public gvDatabaseName As String = "data.sdf"
    Public gvCurrentDatabase As String

    Public gvInputMode As String = "Browse"
    Public gvInputTable As String
    Public gvInputIdField As String
    Public gvInputTextField As String
    Public gvCurrentId As Integer
    Public gvRecordId As Integer
    Public gvSoundId As Integer
    Public gvCategoryid As Integer
    Public gvRateId As Integer

    ' The first entry of each list takes id 1, the default row.
    Public gvCategorySamples() As String = {"<NA>", "Action", "Adventure", "Animation", "Comedy", "Documentary", "Drama", "Family", "Horror", "Musical", "Romance", "Science Fiction", "Thriller", "War", "Western"}
    Public gvSoundSamples() As String = {"<NA>", "Mono", "Stereo", "Dolby Surround", "Dolby Digital 5.1", "DTS"}
    Public gvRateSamples() As String = {"<NA>", "G", "PG", "PG-13", "R", "NC-17"}

    ' Report generator: tRecords fields without their leading i. Type 5 marks a lookup field
    ' whose name is also its table's.
    Public gvField() As String = {"Title", "Category", "Sound", "Rate", "Year", "Play", "Cost", "Earnings", "AwardsNo", "NominationsNo", "Director", "Producer", "Released"}
    Public gvType() As Short = {1, 5, 5, 5, 2, 2, 2, 2, 2, 2, 1, 1, 1}
    Public gvDBTable As String = "tRecords"
    Public gvReport1(2, 10) As Long
    Public gvReport2(10) As String

    Public dsMovies As New DataSet
    Public dtRecords As DataTable = dsMovies.Tables.Add("tRecords")

End Module
