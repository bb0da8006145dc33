' Most routines here open their own SqlCeConnection to the file named by gvCurrentDatabase, run
' one or a few commands, show any failure in a message box titled gvMsgHeader, and close the
' connection in Finally. At startup, pCheckForDB builds a missing file through pCreateDB, reads
' the stored schema number through fCheckDbVersion and passes it to pDBUpgrade. The other routines
' cover record and lookup maintenance, delimited text import and export, loan tracking,
' compaction, registration and grouped statistics. They share module-level state defined
' elsewhere: the path globals, the separator gvSeperator, the DataSets dsMovies and dsLoan, the
' tables dtRecords and dtLoan, and the report arrays gvReport1 and gvReport2. pCheckForDB,
' pCreateDB and gpDBDefaultPath build paths from gvCurrentFolder. The rest depend on
' gvCurrentDatabase already naming the file.
Imports System.Data.SqlServerCe
Imports System.Math
Imports System.IO



Module DatabaseText

    ''' <summary>
    ''' Removes every row of tRecords in one statement. The lookup tables tCategory, tRate and
    ''' tSound and the loan tables are left as they are.
    ''' </summary>
    Public Sub pDeleteDB()
        Dim Oproot_Command As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_Command = Connection.CreateCommand
        Oproot_Command.CommandText = "Delete from tRecords"

        Connection.Open()
        Try
            Oproot_Command.ExecuteNonQuery()
        Catch seException As SqlCeException
            ' A database error and any other error are reported the same way. The method then
            ' returns normally in both cases, so the caller is not told whether the delete
            ' happened.
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch eException As Exception
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Startup check that makes sure a database file exists at the configured folder and name and
    ''' that its schema number is current. GetPath runs first, so gvCurrentFolder and gvDatabaseName
    ''' are read only after it has run.
    ''' </summary>
    Public Sub pCheckForDB()
        GetPath()
        Dim TempPath As String = gvCurrentFolder & gvDatabaseName
        Try
            If Not System.IO.File.Exists(TempPath) Then
                Cursor.ShowWaitCursor(True)
                ' A missing file is created with the sample lookup values. pCreateDB turns the
                ' wait cursor off itself on both its success and failure paths, so the cursor
                ' switched on just above does not stay on.
                pCreateDB(True, gvDatabaseName)
            End If
            ' gvCurrentDatabase is set only here, after the file exists or has just been made, and
            ' before fCheckDbVersion, which opens its connection from this global. When pCreateDB
            ' completes, the new file holds version 2, so 2 is read back here and handed to
            ' pDBUpgrade.
            gvCurrentDatabase = TempPath
            Dim MyVersion As Short = fCheckDbVersion()
            ' fCheckDbVersion returns 0 after an error it has already shown, and zero skips the
            ' upgrade. Any positive value goes to pDBUpgrade, which does nothing when that value
            ' equals gvDBVersionNo.
            If MyVersion > 0 Then
                pDBUpgrade(MyVersion)
            End If
        Catch ioException As IOException
            Cursor.ShowWaitCursor(False)
            MsgBox(ioException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Sub

    ''' <summary>
    ''' Fills three controls with the database size in kilobytes, the path and the record count. The
    ''' size and path are set before the connection opens, so they stay filled even when the count
    ''' query fails.
    ''' </summary>
    Public Sub pLoadDbStats( _
    ByRef MySize As System.Windows.Forms.Label, _
    ByRef MyRecords As System.Windows.Forms.Label, _
    ByRef MyText As System.Windows.Forms.TextBox)

        Dim DbFileSize As New System.IO.FileInfo(gvCurrentDatabase)
        ' Bytes are divided by 1024 and converted to Integer, which rounds half to even. So 1536
        ' bytes gives 1.5 and shows 2K, 2560 bytes gives 2.5 and also shows 2K, and a file of 512
        ' bytes or less shows 0K.
        MySize.Text = CType(DbFileSize.Length / 1024, Integer) & "K"

        MyText.Text = gvCurrentDatabase

        Dim OpRoot_Rec As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        OpRoot_Rec = Connection.CreateCommand()
        OpRoot_Rec.CommandText = "Select Count(*) from trecords"
        Try
            Connection.Open()

            ' Count(*) yields one row even for an empty table, so an empty tRecords shows "0" here
            ' instead of failing.
            MyRecords.Text = CType(OpRoot_Rec.ExecuteScalar(), String)
        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sets gvDemoVersion from the value GetVersion returns. Full mode is chosen only when that
    ''' value equals gvSerial1, gvSerial2 or gvSerial3, the same three values fDbRegister writes
    ''' through WriteVersion. Any other value leaves demo mode on, and so does any exception from
    ''' GetVersion.
    ''' </summary>
    Public Sub pdbVersion()
        Try
            Dim Key As String = GetVersion()
            If Key = gvSerial1 Or Key = gvSerial2 Or Key = gvSerial3 Then
                gvDemoVersion = False
            Else
                gvDemoVersion = True
            End If
        Catch ex As Exception
            Cursor.ShowWaitCursor(False)
            gvDemoVersion = True
            MsgBox(ex.Message, 0, gvMsgHeader)
        End Try
    End Sub


    ''' <summary>
    ''' Returns one aggregate from tRecords as text for display, chosen by MyEnquiryType: 1 is the
    ''' highest cost, 2 the highest earnings, 3 the highest nomination count, 4 the highest award
    ''' count and 5 the highest record id less ten.
    ''' </summary>
    Public Function pLoadRdStats(ByVal MyEnquiryType As Integer) As String
        Dim Result As String
        Dim OpRoot_Rec As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        OpRoot_Rec = Connection.CreateCommand()

        Select Case MyEnquiryType
            Case 1
                OpRoot_Rec.CommandText = "Select Max(iCost) from trecords"
            Case 2
                OpRoot_Rec.CommandText = "Select Max(iEarnings) from trecords"
            Case 3
                OpRoot_Rec.CommandText = "Select Max(iNominationsNo) from trecords"
            Case 4
                OpRoot_Rec.CommandText = "Select Max(iAwardsNo) from trecords"
            Case 5
                ' For example, when the largest iRecordId is 57 the result is "47". The value
                ' comes straight from the query and is not checked against existing ids, so gaps
                ' left by deleted records count in it.
                OpRoot_Rec.CommandText = "Select Max(iRecordId)-10 from trecords"
        End Select

        Try
            Connection.Open()
            ' Aggregates over an empty table return DBNull, which cannot be assigned to a String.
            ' That InvalidCastException returns "" without a message. A MyEnquiryType value outside 1
            ' to 5 leaves the command text empty and also ends in "".
            Result = OpRoot_Rec.ExecuteScalar()
        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            Result = ""
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch castException As System.InvalidCastException
            Cursor.ShowWaitCursor(False)
            Result = ""
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            Result = ""
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            Connection.Close()
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Builds a new database file at gvCurrentFolder plus DatabaseName with its whole schema: three
    ''' lookup tables, the main tRecords table, the one-row tVersion table, the two loan tables and
    ''' their indexes. Every statement runs on one open connection in a fixed order. The first
    ''' failing statement stops the rest and shows its message, and whatever was already created
    ''' stays in the file. The wait cursor is turned off on both the success and the failure path.
    ''' </summary>
    Public Sub pCreateDB( _
    ByVal UseSamples As Boolean, _
    ByVal DatabaseName As String)
        ' The engine and the connection use the path built from DatabaseName rather than
        ' gvCurrentDatabase. This lets pCheckForDB create the file before gvCurrentDatabase points
        ' at it.
        Dim SqlNew_Database As System.Data.SqlServerCe.SqlCeEngine = New SqlServerCe.SqlCeEngine("DataSource=" & gvCurrentFolder & DatabaseName)
        Dim OpRoot_Category As System.Data.SqlServerCe.SqlCeCommand
        Dim OpRoot_Rate As System.Data.SqlServerCe.SqlCeCommand
        Dim OpRoot_Sound As System.Data.SqlServerCe.SqlCeCommand
        Dim OpRoot_Rec As System.Data.SqlServerCe.SqlCeCommand
        Dim SqlPhrase As String
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentFolder & DatabaseName)
        OpRoot_Category = Connection.CreateCommand()
        OpRoot_Rate = Connection.CreateCommand()
        OpRoot_Sound = Connection.CreateCommand()
        OpRoot_Rec = Connection.CreateCommand()

        Try
            ' CreateDatabase must run before Connection.Open, because until then there is no file
            ' for the connection to open.
            SqlNew_Database.CreateDatabase()
            Connection.Open()
            OpRoot_Category.CommandText = "Create Table tCategory(iCategoryId int Identity(1,1) Primary Key,iDescription nvarchar(50) not null)"
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Rate.CommandText = "Create Table tRate(iRateId int Identity(1,1) Primary Key,iDescription nvarchar(50) not null)"
            OpRoot_Rate.ExecuteNonQuery()
            OpRoot_Sound.CommandText = "Create Table tSound(iSoundId int Identity(1,1) Primary Key,iDescription nvarchar(50) not null)"
            OpRoot_Sound.ExecuteNonQuery()

            ' tRecords refers to the lookup tables only through iCategoryId, iRateId and iSoundId,
            ' and no foreign key is declared. The import and gfDBDeleteMaintRecord keep those
            ' links themselves. Each nvarchar width here matches the size given to the same
            ' parameter in pReadFileToDB and pUpdateDbDetails.
            SqlPhrase = "Create Table tRecords"
            SqlPhrase &= " (iRecordId int Identity(1,1) Primary Key, "
            SqlPhrase &= "iTitle nvarchar(50) not null,"
            SqlPhrase &= "iActors nvarchar(200) ,"
            SqlPhrase &= "iDirector nvarchar(50) ,"
            SqlPhrase &= "iCategoryId int not null ,"
            SqlPhrase &= "iRateId int not null ,"
            SqlPhrase &= "iSoundId int not null ,"
            SqlPhrase &= "iCost money ,"
            SqlPhrase &= "iEarnings money ,"
            SqlPhrase &= "iYear int ,"
            SqlPhrase &= "iReleased nvarchar(50) ,"
            SqlPhrase &= "iProducer nvarchar(50) ,"
            SqlPhrase &= "iAwards nvarchar(200) ,"
            SqlPhrase &= "iNominations nvarchar(200) ,"
            SqlPhrase &= "iPlay int ,"
            SqlPhrase &= "iAwardsNo int ,"
            SqlPhrase &= "iNominationsNo int ,"
            SqlPhrase &= "iSearch nvarchar(50) ,"
            SqlPhrase &= "iRemarks nvarchar(200) ,"
            SqlPhrase &= "iImage nvarchar(200))"
            OpRoot_Rec.CommandText = SqlPhrase
            OpRoot_Rec.ExecuteNonQuery()

            ' A new file is stamped with version 2 in a single tVersion row. pCheckForDB reads it
            ' back through fCheckDbVersion, and pDBUpgrade then moves it on when gvDBVersionNo
            ' differs from 2.
            OpRoot_Rec.CommandText = "Create Table tVersion(iVersion int not null)"
            OpRoot_Rec.Prepare()
            OpRoot_Rec.ExecuteNonQuery()
            OpRoot_Rec.CommandText = "Insert into tVersion(iVersion) Values(2)"
            OpRoot_Rec.Prepare()
            OpRoot_Rec.ExecuteNonQuery()

            ' pCreateTableLoan and pCreateTableLoanHistory supply the table text. Each index
            ' statement after them names one of those tables, so it must run after its table is
            ' created. pDBUpgrade runs the same sequence on files that lack tVersion.
            OpRoot_Rec.CommandText = pCreateTableLoan()
            OpRoot_Rec.ExecuteNonQuery()
            OpRoot_Rec.CommandText = "CREATE INDEX idxLoan_RecordId ON tLoan (iRecordId)"
            OpRoot_Rec.Prepare()
            OpRoot_Rec.ExecuteNonQuery()
            OpRoot_Rec.CommandText = pCreateTableLoanHistory()
            OpRoot_Rec.ExecuteNonQuery()
            OpRoot_Rec.CommandText = "CREATE INDEX idxLoanHistroy_RecordId ON tLoanHistory (iRecordId)"
            OpRoot_Rec.Prepare()
            OpRoot_Rec.ExecuteNonQuery()
            OpRoot_Rec.CommandText = "CREATE INDEX idxLoanHistroy_Title ON tLoanHistory (iTitle)"
            OpRoot_Rec.Prepare()
            OpRoot_Rec.ExecuteNonQuery()
            OpRoot_Rec.CommandText = "CREATE INDEX idxLoanHistroy_Owner ON tLoanHistory (iOwner)"
            OpRoot_Rec.Prepare()
            OpRoot_Rec.ExecuteNonQuery()
            OpRoot_Rec.CommandText = "CREATE INDEX idxLoanHistroy_DateOut ON tLoanHistory (iDateOut)"
            OpRoot_Rec.Prepare()
            OpRoot_Rec.ExecuteNonQuery()
            OpRoot_Rec.CommandText = "CREATE INDEX idxLoanHistroy_LoanDays ON tLoanHistory (iLoanDays)"
            OpRoot_Rec.Prepare()
            OpRoot_Rec.ExecuteNonQuery()

            ' With samples, each list adds one row per entry, and the first entry of each list
            ' becomes identity 1 in its new table. That is the id pReadFileToDB falls back to when
            ' a description is not found.
            If UseSamples Then
                For Each CatSample As String In gvCategorySamples
                    ' A fresh command is made for each entry. Its one parameter fills the single ?
                    ' placeholder, and its size of 50 matches the column width.
                    Dim OpRoot_Cat As System.Data.SqlServerCe.SqlCeCommand
                    OpRoot_Cat = Connection.CreateCommand()
                    OpRoot_Cat.CommandText = "Insert into tCategory(iDescription) Values(?)"
                    OpRoot_Cat.Parameters.Add(New SqlCeParameter("iDescription", SqlDbType.NVarChar, 50))
                    OpRoot_Cat.Parameters("iDescription").Value = CatSample
                    OpRoot_Cat.Prepare()
                    OpRoot_Cat.ExecuteNonQuery()
                Next
                For Each SndSample As String In gvSoundSamples
                    Dim OpRoot_Snd As System.Data.SqlServerCe.SqlCeCommand
                    OpRoot_Snd = Connection.CreateCommand()
                    OpRoot_Snd.CommandText = "Insert into tSound(iDescription) Values(?)"
                    OpRoot_Snd.Parameters.Add(New SqlCeParameter("iDescription", SqlDbType.NVarChar, 50))
                    OpRoot_Snd.Parameters("iDescription").Value = SndSample
                    OpRoot_Snd.Prepare()
                    OpRoot_Snd.ExecuteNonQuery()
                Next
                For Each RatSample As String In gvRateSamples
                    Dim OpRoot_Rat As System.Data.SqlServerCe.SqlCeCommand
                    OpRoot_Rat = Connection.CreateCommand()
                    OpRoot_Rat.CommandText = "Insert into tRate(iDescription) Values(?)"
                    OpRoot_Rat.Parameters.Add(New SqlCeParameter("iDescription", SqlDbType.NVarChar, 50))
                    OpRoot_Rat.Parameters("iDescription").Value = RatSample
                    OpRoot_Rat.Prepare()
                    OpRoot_Rat.ExecuteNonQuery()
                Next
            Else
                ' Without samples, each lookup table gets a single '<NA>' row. As the first row it
                ' becomes id 1, the default id the import uses.
                Dim OpRoot_Cat As System.Data.SqlServerCe.SqlCeCommand
                OpRoot_Cat = Connection.CreateCommand()
                OpRoot_Cat.CommandText = "Insert into tCategory(iDescription) Values('<NA>')"
                OpRoot_Cat.Prepare()
                OpRoot_Cat.ExecuteNonQuery()

                Dim OpRoot_Snd As System.Data.SqlServerCe.SqlCeCommand
                OpRoot_Snd = Connection.CreateCommand()
                OpRoot_Snd.CommandText = "Insert into tSound(iDescription) Values('<NA>')"
                OpRoot_Snd.Prepare()
                OpRoot_Snd.ExecuteNonQuery()

                Dim OpRoot_Rat As System.Data.SqlServerCe.SqlCeCommand
                OpRoot_Rat = Connection.CreateCommand()
                OpRoot_Rat.CommandText = "Insert into tRate(iDescription) Values('<NA>')"
                OpRoot_Rat.Prepare()
                OpRoot_Rat.ExecuteNonQuery()
            End If

            ' The tRecords indexes are created last, reusing OpRoot_Category, whose earlier text
            ' had no parameters. There is one index for each column used in searches, lookups or
            ' statistics.
            OpRoot_Category.CommandText = "CREATE INDEX idxTitle ON tRecords (iTitle)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxDirector ON tRecords (iDirector)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxProducer ON tRecords (iProducer)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxActor ON tRecords (iActors)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxReleased ON tRecords (iReleased)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxYear ON tRecords (iYear)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxSearch ON tRecords (iSearch)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxRemarks ON tRecords (iRemarks)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxCost ON tRecords (iCost)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxRate ON tRecords (iRateId)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxSound ON tRecords (iSoundId)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxCategory ON tRecords (iCategoryId)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxEarn ON tRecords (iEarnings)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxPlay ON tRecords (iPlay)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxNominations ON tRecords (iNominations)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxNominationsNo ON tRecords (iNominationsNo)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxAwards ON tRecords (iAwards)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            OpRoot_Category.CommandText = "CREATE INDEX idxAwardsNo ON tRecords (iAwardsNo)"
            OpRoot_Category.Prepare()
            OpRoot_Category.ExecuteNonQuery()
            ' The cursor is cleared only after the last index, so it stays on for the whole build.
            Cursor.ShowWaitCursor(False)

        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fills a combo box with the descriptions of one lookup table, sorted by iDescription. The
    ''' table name is joined into the SQL text, so it must name a table that has an iDescription
    ''' column. Column index 1 is read as a string, which in tCategory, tRate and tSound is
    ''' iDescription, the column after the identity key.
    ''' </summary>
    Public Sub pLoadDBMaintenance( _
    ByVal MyTableName As String, _
    ByRef MyComboBox As System.Windows.Forms.ComboBox)
        Dim Oproot_loadrd As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_loadrd = Connection.CreateCommand()

        ' The box is cleared before the query runs. On a failure it is left empty, or holding the
        ' rows read before the error.
        MyComboBox.Items.Clear()
        Try
            Oproot_loadrd.CommandText = "Select * from " & MyTableName & " Order by iDescription"
            Connection.Open()
            Dim myDataReader As SqlCeDataReader = Oproot_loadrd.ExecuteReader()
            While myDataReader.Read()
                MyComboBox.Items.Add(myDataReader.GetString(1))
            End While

        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same rules as the combo-box overload, but the descriptions go into a list box.
    ''' </summary>
    Public Sub pLoadDBMaintenance( _
    ByVal MyTableName As String, _
    ByRef MyListBox As System.Windows.Forms.ListBox)
        Dim Oproot_loadrd As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_loadrd = Connection.CreateCommand()

        MyListBox.Items.Clear()
        Try
            Oproot_loadrd.CommandText = "Select * from " & MyTableName & " Order by iDescription"
            Connection.Open()
            Dim myDataReader As SqlCeDataReader = Oproot_loadrd.ExecuteReader()
            While myDataReader.Read()
                MyListBox.Items.Add(myDataReader.GetString(1))
            End While
        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            Connection.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Fills a list box and a combo box from one read. Each description goes into both, so the two
    ''' controls end up with the same items in the same order.
    ''' </summary>
    Public Sub pLoadDBMaintenance( _
    ByVal MyTableName As String, _
    ByRef MyListBox As System.Windows.Forms.ListBox, _
    ByRef MyComboBox As System.Windows.Forms.ComboBox)
        Dim Oproot_loadrd As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_loadrd = Connection.CreateCommand()

        MyListBox.Items.Clear()
        MyComboBox.Items.Clear()
        Try
            Oproot_loadrd.CommandText = "Select * from " & MyTableName & " Order by iDescription"
            Connection.Open()
            Dim myDataReader As SqlCeDataReader = Oproot_loadrd.ExecuteReader()
            While myDataReader.Read()
                MyListBox.Items.Add(myDataReader.GetString(1))
                MyComboBox.Items.Add(myDataReader.GetString(1))
            End While
        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Imports a delimited text file into tRecords, one record per line; when iTestFlag is set, it
    ''' only parses the lines and never opens the database. The title is always the first field.
    ''' Each other field is present only when its flag is set, and the present fields must appear in
    ''' the order the flags are tested below. The import stops at end of file or at the first blank
    ''' line. Any exception ends it with a message that gives the line number, and rows inserted
    ''' before the error stay in the table.
    ''' </summary>
    Public Sub pReadFileToDB( _
    ByVal iPath As String, _
    ByVal iSeperator As String, _
    ByVal iTestFlag As Boolean, _
    ByVal iTitleFlag As Boolean, _
    ByVal iDirectorFlag As Boolean, _
    ByVal iProducerFlag As Boolean, _
    ByVal iActorsFlag As Boolean, _
    ByVal iCategoryFlag As Boolean, _
    ByVal iReleasedFlag As Boolean, _
    ByVal iSoundFlag As Boolean, _
    ByVal iRateFlag As Boolean, _
    ByVal iYearFlag As Boolean, _
    ByVal iPlayFlag As Boolean, _
    ByVal iCostFlag As Boolean, _
    ByVal iEarnFlag As Boolean, _
    ByVal iAwardsFlag As Boolean, _
    ByVal iAwardNoFlag As Boolean, _
    ByVal iNominationsFlag As Boolean, _
    ByVal iNominationsNoFlag As Boolean, _
    ByVal iSearchFlag As Boolean, _
    ByVal iRemarksFlag As Boolean, _
    ByVal iImageFlag As Boolean)

        ' mCounter goes up before each line is parsed, so inside a handler it is the 1-based
        ' number of the failing line. After a clean run it is the number of lines inserted, or
        ' parsed in test mode.
        Dim mCounter As Integer = 0
        Dim Title As String
        Dim Actors As String
        Dim Awards As String
        Dim AwardsNo As Short
        Dim CategoryId As Integer
        Dim CategoryDesc As String
        Dim Cost As Double
        Dim Image As String
        Dim Director As String
        Dim Earnings As Double
        Dim Nominations As String
        Dim NominationsNo As Short
        Dim Producer As String
        Dim Rate As Integer
        Dim RateDesc As String
        Dim Sound As Integer
        Dim SoundDesc As String
        Dim Year As Short
        Dim Play As Short
        Dim tValue As String
        Dim Remarks As String
        Dim Search As String
        Dim Released As String
        ' FieldCounter is the 1-based position of the next piece. It grows by one for each flag
        ' that is set, so present fields must sit next to each other with no gaps.
        Dim FieldCounter As Short
        Dim KeepReading As Boolean
        Dim Line As String
        ' One connection serves the insert and the three lookups for the whole file. It is opened
        ' once below and closed in Finally.
        Dim Commands As SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Dim Oproot_Category As System.Data.SqlServerCe.SqlCeCommand
        Dim Oproot_Sound As System.Data.SqlServerCe.SqlCeCommand
        Dim Oproot_Rate As System.Data.SqlServerCe.SqlCeCommand
        Commands = Connection.CreateCommand
        Oproot_Category = Connection.CreateCommand
        Oproot_Sound = Connection.CreateCommand
        Oproot_Rate = Connection.CreateCommand

        'Recordset
        If Not iTestFlag Then
            ' The insert and the lookup queries use positional ? placeholders, so each
            ' Parameters.Add must follow the column order in the insert text. The values are
            ' filled by name later, once per line.
            Commands.CommandText = "Insert into tRecords(iTitle,iDirector,iProducer,iActors,iSoundId,iCategoryId,iRateId, iReleased,iYear,iPlay,iCost,iEarnings,iAwards,iAwardsNo,iNominations,iNominationsNo,iRemarks,iSearch,iImage)Values(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
            Commands.Parameters.Add(New SqlCeParameter("iTitle", SqlDbType.NVarChar, 50))
            Commands.Parameters.Add(New SqlCeParameter("iDirector", SqlDbType.NVarChar, 50))
            Commands.Parameters.Add(New SqlCeParameter("iProducer", SqlDbType.NVarChar, 50))
            Commands.Parameters.Add(New SqlCeParameter("iActors", SqlDbType.NVarChar, 200))
            Commands.Parameters.Add(New SqlCeParameter("iSoundId", SqlDbType.Int))
            Commands.Parameters.Add(New SqlCeParameter("iCategoryId", SqlDbType.Int))
            Commands.Parameters.Add(New SqlCeParameter("iRateId", SqlDbType.Int))
            Commands.Parameters.Add(New SqlCeParameter("iReleased", SqlDbType.NVarChar, 50))
            Commands.Parameters.Add(New SqlCeParameter("iYear", SqlDbType.Int))
            Commands.Parameters.Add(New SqlCeParameter("iPlay", SqlDbType.Int))
            Commands.Parameters.Add(New SqlCeParameter("iCost", SqlDbType.Money))
            Commands.Parameters.Add(New SqlCeParameter("iEarnings", SqlDbType.Money))
            Commands.Parameters.Add(New SqlCeParameter("iAwards", SqlDbType.NVarChar, 200))
            Commands.Parameters.Add(New SqlCeParameter("iAwardsNo", SqlDbType.Int))
            Commands.Parameters.Add(New SqlCeParameter("iNominations", SqlDbType.NVarChar, 200))
            Commands.Parameters.Add(New SqlCeParameter("iNominationsNo", SqlDbType.Int))
            Commands.Parameters.Add(New SqlCeParameter("iRemarks", SqlDbType.NVarChar, 200))
            Commands.Parameters.Add(New SqlCeParameter("iSearch", SqlDbType.NVarChar, 50))
            Commands.Parameters.Add(New SqlCeParameter("iImage", SqlDbType.NVarChar, 200))
            ' Each lookup turns a description read from the file into its id. The same parameter
            ' is reused for every line.
            Oproot_Category.CommandText = "Select iCategoryId From tCategory Where iDescription=?"
            Oproot_Category.Parameters.Add(New SqlCeParameter("iDescription", SqlDbType.NVarChar, 50))

            Oproot_Sound.CommandText = "Select iSoundId From tSound Where iDescription=?"
            Oproot_Sound.Parameters.Add(New SqlCeParameter("iDescription", SqlDbType.NVarChar, 50))

            Oproot_Rate.CommandText = "Select iRateId From tRate Where iDescription=?"
            Oproot_Rate.Parameters.Add(New SqlCeParameter("iDescription", SqlDbType.NVarChar, 50))


            ' The connection is opened only for a real import. Test mode never touches the
            ' database, which is why every lookup below is guarded by the same flag.
            Connection.Open()
        End If
        Dim objStreamReader As StreamReader = Nothing
        Try


            Dim MyPath As String = iPath
            ' The reader is created inside Try, so a missing or locked file is reported by the
            ' handlers. Finally closes the reader only if it was created.
            objStreamReader = New StreamReader(MyPath)

            KeepReading = True
            Cursor.ShowWaitCursor(True)

            ' Peek returns -1 at end of file, and a final newline does not produce an extra empty
            ' line. So only an empty line inside the file stops the import early.
            Do While objStreamReader.Peek() >= 0 And KeepReading
                mCounter += 1
                Line = objStreamReader.ReadLine()
                ' A blank line ends the import, even if more lines follow it, and is not counted.
                If Line = "" Then
                    mCounter -= 1
                    KeepReading = False
                Else
                    '*****************
                    'Parse the record
                    '*****************

                    Line &= iSeperator
                    ' The separator added just above means the last field ends with a separator
                    ' like every other field. Example with only the director and year flags set
                    ' and ; as separator: the line Title;Name;1999 gives the title from piece 1,
                    ' the director from piece 2 and the year from piece 3.
                    FieldCounter = 1

                    Title = fGetPiece(Line, FieldCounter, iSeperator)
                    If iDirectorFlag Then
                        FieldCounter += 1
                        ' Text fields are cut with Left to fixed lengths: 50 for director,
                        ' producer, released and search; 150 for actors, awards and nominations;
                        ' 100 for remarks; 200 for the image; and 30 for the three lookup
                        ' descriptions. The title is not cut.
                        Director = Left(fGetPiece(Line, FieldCounter, iSeperator), 50)
                    Else
                        Director = ""
                    End If
                    If iProducerFlag Then
                        FieldCounter += 1
                        Producer = Left(fGetPiece(Line, FieldCounter, iSeperator), 50)
                    Else
                        Producer = ""
                    End If
                    If iActorsFlag Then
                        FieldCounter += 1
                        Actors = Left(fGetPiece(Line, FieldCounter, iSeperator), 150)
                    Else
                        Actors = ""
                    End If
                    If iCategoryFlag Then
                        FieldCounter += 1
                        ' The description is cut to 30 characters before the lookup, so a stored
                        ' description longer than 30 characters can never match.
                        CategoryDesc = Left(fGetPiece(Line, FieldCounter, iSeperator), 30)
                        If Not iTestFlag Then
                            Oproot_Category.Parameters("iDescription").Value = CategoryDesc
                            Oproot_Category.Prepare()
                            ' When no lookup row matches, ExecuteScalar returns Nothing, which
                            ' converts to 0. The test below then replaces it with id 1.
                            CategoryId = CType(Oproot_Category.ExecuteScalar(), Integer)
                        End If
                        ' In test mode the lookup is skipped, so CategoryId holds the value left
                        ' from an earlier line, or 0 on the first line, which this test turns into
                        ' 1.
                        If (CategoryId = 0 Or Not IsNumeric(CategoryId)) Then
                            CategoryId = 1
                        End If
                    Else
                        CategoryId = 1
                    End If
                    If iReleasedFlag Then
                        FieldCounter += 1
                        Released = Left(fGetPiece(Line, FieldCounter, iSeperator), 50)
                    Else
                        Released = ""
                    End If
                    If iSoundFlag Then
                        FieldCounter += 1
                        ' Sound and rate follow the same lookup and fall back to id 1 in the same
                        ' way as the category.
                        SoundDesc = Left(fGetPiece(Line, FieldCounter, iSeperator), 30)
                        If Not iTestFlag Then
                            Oproot_Sound.Parameters("iDescription").Value = SoundDesc
                            Oproot_Sound.Prepare()
                            Sound = CType(Oproot_Sound.ExecuteScalar(), Integer)
                        End If
                        If (Sound = 0 Or Not IsNumeric(Sound)) Then
                            Sound = 1
                        End If
                    Else
                        Sound = 1
                    End If
                    If iRateFlag Then
                        FieldCounter += 1
                        RateDesc = Left(fGetPiece(Line, FieldCounter, iSeperator), 30)
                        If Not iTestFlag Then
                            Oproot_Rate.Parameters("iDescription").Value = RateDesc
                            Oproot_Rate.Prepare()
                            Rate = CType(Oproot_Rate.ExecuteScalar(), Integer)
                        End If
                        If (Rate = 0 Or Not IsNumeric(Rate)) Then
                            Rate = 1
                        End If
                    Else
                        Rate = 1
                    End If
                    If iYearFlag Then
                        FieldCounter += 1
                        ' A numeric field falls back to 0 when its piece is not numeric. Year and
                        ' Play are Short, so the Double is rounded half to even, turning 1999.5
                        ' into 2000. A value outside the Short range throws, which ends the import
                        ' with the general message and the line number.
                        tValue = fGetPiece(Line, FieldCounter, iSeperator)
                        If IsNumeric(tValue) Then
                            Year = CType(tValue, Double)
                        Else
                            Year = 0
                        End If
                    Else
                        Year = 0
                    End If
                    If iPlayFlag Then
                        FieldCounter += 1
                        tValue = fGetPiece(Line, FieldCounter, iSeperator)
                        If IsNumeric(tValue) Then
                            Play = CType(tValue, Double)
                        Else
                            Play = 0
                        End If
                    Else
                        Play = 0
                    End If
                    If iCostFlag Then
                        FieldCounter += 1
                        tValue = fGetPiece(Line, FieldCounter, iSeperator)
                        If IsNumeric(tValue) Then
                            ' Cost and Earnings are Double and keep their fractional part for the
                            ' money columns.
                            Cost = CType(tValue, Double)
                        Else
                            Cost = 0
                        End If
                    Else
                        Cost = 0
                    End If
                    If iEarnFlag Then
                        FieldCounter += 1
                        tValue = fGetPiece(Line, FieldCounter, iSeperator)
                        If IsNumeric(tValue) Then
                            Earnings = CType(tValue, Double)
                        Else
                            Earnings = 0
                        End If
                    Else
                        Earnings = 0
                    End If
                    If iAwardsFlag Then
                        FieldCounter += 1
                        Awards = Left(fGetPiece(Line, FieldCounter, iSeperator), 150)
                    Else
                        Awards = ""
                    End If
                    If iAwardNoFlag Then
                        FieldCounter += 1
                        tValue = fGetPiece(Line, FieldCounter, iSeperator)
                        If IsNumeric(tValue) Then
                            ' AwardsNo and NominationsNo are converted through Integer, which also
                            ' rounds half to even, so "3.5" gives 4 and "2.5" gives 2.
                            AwardsNo = CType(tValue, Integer)
                        Else
                            AwardsNo = 0
                        End If
                    Else
                        AwardsNo = 0
                    End If
                    If iNominationsFlag Then
                        FieldCounter += 1
                        Nominations = Left(fGetPiece(Line, FieldCounter, iSeperator), 150)
                    Else
                        Nominations = ""
                    End If
                    If iNominationsNoFlag Then
                        FieldCounter += 1
                        tValue = fGetPiece(Line, FieldCounter, iSeperator)
                        If IsNumeric(tValue) Then
                            NominationsNo = CType(tValue, Integer)
                        Else
                            NominationsNo = 0
                        End If
                    Else
                        NominationsNo = 0
                    End If
                    If iRemarksFlag Then
                        FieldCounter += 1
                        Remarks = Left(fGetPiece(Line, FieldCounter, iSeperator), 100)
                    Else
                        Remarks = ""
                    End If
                    If iSearchFlag Then
                        FieldCounter += 1
                        Search = Left(fGetPiece(Line, FieldCounter, iSeperator), 50)
                    Else
                        Search = ""
                    End If
                    If iImageFlag Then
                        FieldCounter += 1
                        Image = Left(fGetPiece(Line, FieldCounter, iSeperator), 200)
                    Else
                        Image = ""
                    End If

                    '*****************
                    'Insert the record
                    '*****************
                    If KeepReading And Not iTestFlag Then
                        ' Values are assigned by parameter name, so the order of these lines need
                        ' not follow the insert text. Prepare is called before each execution with
                        ' the new values.
                        Commands.Parameters("iTitle").Value = Title
                        Commands.Parameters("iDirector").Value = Director
                        Commands.Parameters("iProducer").Value = Producer
                        Commands.Parameters("iActors").Value = Actors
                        Commands.Parameters("iSoundId").Value = Sound
                        Commands.Parameters("iCategoryId").Value = CategoryId
                        Commands.Parameters("iRateId").Value = Rate
                        Commands.Parameters("iReleased").Value = Released
                        Commands.Parameters("iYear").Value = Year
                        Commands.Parameters("iPlay").Value = Play
                        Commands.Parameters("iCost").Value = Cost
                        Commands.Parameters("iEarnings").Value = Earnings
                        Commands.Parameters("iAwards").Value = Awards
                        Commands.Parameters("iNominations").Value = Nominations
                        Commands.Parameters("iAwardsNo").Value = AwardsNo
                        Commands.Parameters("iNominationsNo").Value = NominationsNo
                        Commands.Parameters("iRemarks").Value = Remarks
                        Commands.Parameters("iSearch").Value = Search
                        Commands.Parameters("iImage").Value = Image
                        Commands.Prepare()
                        Commands.ExecuteNonQuery()
                    End If
                End If
            Loop
            ' Reaching this point means every line read was parsed and, outside test mode,
            ' inserted.
            objStreamReader.Close()
            Cursor.ShowWaitCursor(False)

            ' The count in either message excludes the blank line that stopped the loop, because
            ' that line was subtracted when it was read.
            If iTestFlag Then
                MsgBox("Test Importation completed successfully!" & Chr(13) & "Lines processed:" & mCounter, MsgBoxStyle.OkOnly, gvMsgHeader)
            Else
                MsgBox("Importation completed successfully!" & Chr(13) & "Records imported:" & mCounter, MsgBoxStyle.OkOnly, gvMsgHeader)
            End If

        Catch formatException As FormatException
            ' A FormatException shows its own text plus the line number.
            Cursor.ShowWaitCursor(False)
            MsgBox(formatException.Message & Chr(13) & "Line No:" & mCounter, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message & Chr(13) & "Line No:" & mCounter, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            ' Any other non-database exception does not show its own message. It shows a fixed
            ' hint about format, order and number of fields, with the line number.
            MsgBox("An error has been encountered. " & Chr(13) & " Check format, sequence and number of fields. " & Chr(13) & " Line No:" & mCounter, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            ' Closing the reader a second time after the normal Close has no further effect. The
            ' connection is closed only outside test mode, because test mode never opened it.
            If Not objStreamReader Is Nothing Then objStreamReader.Close()
            If Not iTestFlag Then
                Connection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether a description may be saved without duplicating another row. It selects
    ''' MyField from the rows where MyKeyField equals MyKeyValue, reads the first value as an
    ''' integer id and compares it with the input mode held in gvInputMode.
    ''' </summary>
    Public Function fCheckRecord( _
    ByVal MyTableName As String, _
    ByVal MyField As String, _
    ByVal MyKeyValue As String, _
    ByVal MyKeyField As String, _
    ByVal MyRecordId As Integer) As Boolean

        Dim MyTempValue As Integer
        Dim Oproot_Command As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_Command = Connection.CreateCommand()

        Oproot_Command.CommandText = "Select " & MyField & " from " & MyTableName & " Where " & MyKeyField & "=?"
        ' The key value is passed as a parameter, with Nothing replaced by an empty string. The
        ' table and column names are joined into the SQL text, so they must be valid names for
        ' that table.
        Oproot_Command.Parameters.Add(New SqlCeParameter("iValue", If(MyKeyValue, "")))
        Try
            Connection.Open()
            ' No matching row gives Nothing, which converts to 0 and counts as no duplicate.
            MyTempValue = CType(Oproot_Command.ExecuteScalar(), Integer)
            ' Worked through: in Insert mode any match blocks the save. When editing record 4, a
            ' match at id 4 is the record itself and passes, while a match at id 7 blocks it. Any
            ' other mode passes.
            If MyTempValue > 0 And gvInputMode = "Insert" Then
                MsgBox("Description already on file.", MsgBoxStyle.OkOnly, gvMsgHeader)
                fCheckRecord = False
            ElseIf MyTempValue > 0 And gvInputMode = "Edit" And MyTempValue <> MyRecordId Then
                MsgBox("Description already on file.", MsgBoxStyle.OkOnly, gvMsgHeader)
                fCheckRecord = False
            Else
                fCheckRecord = True
            End If
        Catch seException As SqlCeException
            ' After a reported exception no result is assigned, so the function returns False, the
            ' default for Boolean.
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the first value of MyField, converted to Integer, from the rows where MyKeyField
    ''' equals MyKeyValue. Looking up a description in a lookup table gives its id, for example. No
    ''' match and a reported exception both return 0, so callers cannot tell the two apart.
    ''' </summary>
    Public Function fRetrieveId( _
    ByVal MyTableName As String, _
    ByVal MyField As String, _
    ByVal MyKeyValue As String, _
    ByVal MyKeyField As String) As Integer

        Dim MyId As Integer
        Dim Oproot_Command As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_Command = Connection.CreateCommand()

        Oproot_Command.CommandText = "Select " & MyField & " from " & MyTableName & " Where " & MyKeyField & "=?"
        Oproot_Command.Parameters.Add(New SqlCeParameter("iValue", If(MyKeyValue, "")))
        Try
            Connection.Open()
            MyId = CType(Oproot_Command.ExecuteScalar(), Integer)
        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            Connection.Close()
        End Try
        Return MyId
    End Function

    ''' <summary>
    ''' Adds a value to one column of a table, or sets that column on the row whose key equals
    ''' MyKeyValue. The new value is always bound to the single parameter iValue, with Nothing
    ''' replaced by an empty string.
    ''' </summary>
    Public Sub pUpdateDbMaintenance( _
    ByVal MyInputType As String, _
    ByVal MyTableName As String, _
    ByVal MyField As String, _
    ByVal MyFieldValue As String, _
    ByVal MyKeyValue As String, _
    ByVal MyKeyField As String)

        Dim Oproot_Command As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_Command = Connection.CreateCommand()

        If MyInputType = "Insert" Then
            ' Only the one column is supplied, so every other not-null column of the table must be
            ' filled by an identity or a default, as the key is in tCategory, tRate and tSound.
            Oproot_Command.CommandText = "Insert into " & MyTableName & " ( " & MyField & " ) Values ( ? )"
        Else
            ' MyKeyValue goes into the SQL text as it stands, so it must be a literal the
            ' engine accepts, such as a numeric id. Only the new field value is a parameter. Any
            ' type other than "Insert" runs the update.
            Oproot_Command.CommandText = "Update " & MyTableName & " Set " & MyField & "=? Where " & MyKeyField & "=" & MyKeyValue
        End If
        Oproot_Command.Parameters.Add(New SqlCeParameter("iValue", If(MyFieldValue, "")))
        Try
            Connection.Open()
            Oproot_Command.ExecuteNonQuery()
            ' The same confirmation is shown after an insert and after an update.
            MsgBox("Record updated!", MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs SQL text built by the caller and loads the result into the tRecords table of dsMovies.
    ''' The adapter opens and closes the connection itself, so there is no explicit Open or Close
    ''' here. Nothing here clears the table before filling it. Any failure shows the same fixed hint
    ''' about search parameters and returns False.
    ''' </summary>
    Public Function fSearchDB( _
    ByVal SQLText As String) As Boolean

        Try
            Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
            Dim TempAdapter As New SqlCeDataAdapter(SQLText, Connection)
            TempAdapter.Fill(dsMovies, "tRecords")
            Return True
        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox("Unable to complete search." & Chr(13) & "Check search parameters.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox("Unable to complete search." & Chr(13) & "Check search parameters.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compacts the current database into a temporary file and swaps it into place. When MyValue is
    ''' True, the file is first copied to a bk_ backup. Returns True only when the whole sequence
    ''' completes.
    ''' </summary>
    Public Function pCompactDb(ByVal MyValue As Boolean) As Boolean
        Dim syntax As String
        Dim Engine As New System.Data.SqlServerCe.SqlCeEngine("DataSource=" & gvCurrentDatabase)
        Try
            Cursor.ShowWaitCursor(True)
            syntax = "Database compacted successfully!"
            If MyValue Then
                ' File.Copy without the overwrite argument throws when the target exists, so an
                ' old backup is deleted first. The backup sits in gvCurrentFolder under bk_ plus
                ' gvDatabaseName.
                If File.Exists(gvCurrentFolder & "bk_" & gvDatabaseName) Then File.Delete(gvCurrentFolder & "bk_" & gvDatabaseName)
                System.IO.File.Copy(gvCurrentDatabase, gvCurrentFolder & "bk_" & gvDatabaseName)
                syntax = "Database backed up and compacted successfully!"
            End If
            ' Compact writes a new database at the current path plus .tmp and leaves the source in
            ' place. The original is deleted and replaced only after that succeeds, so an error in
            ' Compact leaves the original untouched.
            Engine.Compact("DataSource=" & gvCurrentDatabase & ".tmp")
            Engine.Dispose()
            ' If the delete or the move throws, the compacted copy stays beside the database under
            ' the .tmp name.
            File.Delete(gvCurrentDatabase)
            File.Move(gvCurrentDatabase & ".tmp", gvCurrentDatabase)
            Cursor.ShowWaitCursor(False)
            MsgBox(syntax, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return True
        Catch compactException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(compactException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Finally
            ' Dispose in Finally covers the failure paths. After a success it runs a second time,
            ' which has no further effect.
            Engine.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Saves one movie record. iUpdateType "Insert" adds a row; otherwise every field of the row
    ''' with iRecordId is overwritten. Both SQL texts use positional placeholders in the same column
    ''' order, so the parameters are added in that order. The record id, used only by the Where
    ''' clause of the update, comes last.
    ''' </summary>
    Public Sub pUpdateDbDetails( _
    ByVal iUpdateType As String, _
    ByVal iTitle As String, _
    ByVal iDirector As String, _
    ByVal iProducer As String, _
    ByVal iActors As String, _
    ByVal iSoundId As Integer, _
    ByVal iCategoryId As Integer, _
    ByVal iRateId As Integer, _
    ByVal iAwards As String, _
    ByVal iNominations As String, _
    ByVal iAwardsNo As Integer, _
    ByVal iNominationsNo As Integer, _
    ByVal iCost As Double, _
    ByVal iEarnings As Double, _
    ByVal iYear As Integer, _
    ByVal iPlay As Integer, _
    ByVal iRemarks As String, _
    ByVal iReleased As String, _
    ByVal iSearch As String, _
    ByVal iImage As String, _
    ByVal iRecordId As Integer)

        Dim Oproot_jetCommand As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_jetCommand = Connection.CreateCommand

        If iUpdateType = "Insert" Then
            Oproot_jetCommand.CommandText = "Insert into tRecords(iTitle,iDirector,iProducer,iActors,iSoundId,iCategoryId,iRateId, iReleased,iYear,iPlay,iCost,iEarnings,iAwards,iAwardsNo,iNominations,iNominationsNo,iRemarks,iSearch,iImage)Values(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
        Else
            Oproot_jetCommand.CommandText = "Update tRecords Set iTitle=?,iDirector=?,iProducer=?,iActors=?,iSoundId=?,iCategoryId=?,iRateId=?,iReleased=?,iYear=?,iPlay=?,iCost=?,iEarnings=?,iAwards=?,iAwardsNo=?,iNominations=?,iNominationsNo=?,iRemarks=?,iSearch=?,iImage=? Where iRecordId=?"
        End If
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iTitle", SqlDbType.NVarChar, 50))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iDirector", SqlDbType.NVarChar, 50))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iProducer", SqlDbType.NVarChar, 50))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iActors", SqlDbType.NVarChar, 200))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iSoundId", SqlDbType.Int))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iCategoryId", SqlDbType.Int))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iRateId", SqlDbType.Int))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iReleased", SqlDbType.NVarChar, 50))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iYear", SqlDbType.Int))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iPlay", SqlDbType.Int))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iCost", SqlDbType.Money))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iEarnings", SqlDbType.Money))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iAwards", SqlDbType.NVarChar, 200))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iAwardsNo", SqlDbType.Int))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iNominations", SqlDbType.NVarChar, 200))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iNominationsNo", SqlDbType.Int))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iRemarks", SqlDbType.NVarChar, 200))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iSearch", SqlDbType.NVarChar, 50))
        Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iImage", SqlDbType.NVarChar, 200))
        ' The id parameter is added only for "Edit". It fills the twentieth placeholder, which
        ' only the update text has.
        If iUpdateType = "Edit" Then
            Oproot_jetCommand.Parameters.Add(New SqlCeParameter("iRecordId", SqlDbType.Int))
        End If
        Connection.Open()

        Try
            Oproot_jetCommand.Parameters("iTitle").Value = iTitle
            Oproot_jetCommand.Parameters("iDirector").Value = iDirector
            Oproot_jetCommand.Parameters("iProducer").Value = iProducer
            Oproot_jetCommand.Parameters("iActors").Value = iActors
            Oproot_jetCommand.Parameters("iSoundId").Value = iSoundId
            Oproot_jetCommand.Parameters("iCategoryId").Value = iCategoryId
            Oproot_jetCommand.Parameters("iRateId").Value = iRateId
            Oproot_jetCommand.Parameters("iReleased").Value = iReleased
            Oproot_jetCommand.Parameters("iYear").Value = iYear
            Oproot_jetCommand.Parameters("iPlay").Value = iPlay
            Oproot_jetCommand.Parameters("iCost").Value = iCost
            Oproot_jetCommand.Parameters("iEarnings").Value = iEarnings
            Oproot_jetCommand.Parameters("iAwards").Value = iAwards
            Oproot_jetCommand.Parameters("iNominations").Value = iNominations
            Oproot_jetCommand.Parameters("iAwardsNo").Value = iAwardsNo
            Oproot_jetCommand.Parameters("iNominationsNo").Value = iNominationsNo
            Oproot_jetCommand.Parameters("iRemarks").Value = iRemarks
            Oproot_jetCommand.Parameters("iSearch").Value = iSearch
            Oproot_jetCommand.Parameters("iImage").Value = iImage
            If iUpdateType = "Edit" Then
                Oproot_jetCommand.Parameters("iRecordId").Value = iRecordId
            End If
            ' Prepare runs after every value is set and before the single execution.
            Oproot_jetCommand.Prepare()

            'update Record
            Oproot_jetCommand.ExecuteNonQuery()
            Cursor.ShowWaitCursor(False)
            MsgBox("Record updated successfully!", MsgBoxStyle.OkOnly, gvMsgHeader)

        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            Connection.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Asks the user for a registration code. When it equals gvSerialA, gvSerialB or gvSerialC, the
    ''' matching gvSerial1, gvSerial2 or gvSerial3 is stored through WriteVersion and True is
    ''' returned. That stored value is what pdbVersion later reads through GetVersion and compares
    ''' with the same three globals. A code that matches none of the three returns False and writes
    ''' nothing.
    ''' </summary>
    Public Function fDbRegister() As Boolean
        Dim SerialInput As String
        Dim cnt As String
        Dim LegalMsg As String = "Registration code is included in your purchase confirmation sent to you by email. " & _
        "This product can be purchased from the following site:" & _
          Chr(13) & Chr(13) & gvUrl & Chr(13) & Chr(13) & "For further information please contact: support@vendor.example"

        ' The purchase information message is skipped when gvUrl is the text "none".
        If gvUrl <> "none" Then
            MsgBox(LegalMsg, 0, gvMsgHeader)
        End If
        SerialInput = InputBox("Registration code", "Registration")

        ' The mapping is fixed: A gives 1, B gives 2 and C gives 3. A failure in WriteVersion is
        ' shown and returns False.
        If SerialInput = gvSerialA Or SerialInput = gvSerialB Or SerialInput = gvSerialC Then
            If SerialInput = gvSerialA Then
                cnt = gvSerial1
            ElseIf SerialInput = gvSerialB Then
                cnt = gvSerial2
            ElseIf SerialInput = gvSerialC Then
                cnt = gvSerial3
            End If
            Try
                WriteVersion(cnt)
                Return True
            Catch Exception As Exception
                Cursor.ShowWaitCursor(False)
                MsgBox(Exception.Message, 0, gvMsgHeader)
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Deletes one record from tRecords by its integer id. When a row index is given, it also drops
    ''' that record from dtRecords so the display changes without a reload.
    ''' </summary>
    Public Function pDBDeleteRecord(ByVal MyRecordId As Integer, ByVal MyRowIndex As Integer) As Boolean
        Dim Oproot_jetCommand As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_jetCommand = Connection.CreateCommand
        ' If the delete throws, dtRecords is not touched and False is returned.
        Oproot_jetCommand.CommandText = "Delete from trecords Where iRecordId = " & MyRecordId

        Try
            Connection.Open()
            Oproot_jetCommand.ExecuteNonQuery()
            ' The database row is deleted first. The in-memory row is found by record id, as the
            ' list may be sorted or hold another search, and -1 skips the in-memory removal.
            If MyRowIndex > -1 Then
                For Each MyRecord As DataRow In dtRecords.Select("iRecordId=" & MyRecordId)
                    dtRecords.Rows.Remove(MyRecord)
                Next
            End If
            MsgBox("Record deleted!", MsgBoxStyle.OkOnly, gvMsgHeader)
            Return True
        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Finally
            Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes rows of dtRecords to a text file the user picks. Only the row with id MyRecord is
    ''' written when MyRecord is above 0; with 0 or less, every row currently in dtRecords is
    ''' written.
    ''' </summary>
    Public Sub gpDbExport(ByVal MyRecord As Integer)
        '---------------------------------------------------------------
        'Function to export current datatable or selection to a CSV file
        '---------------------------------------------------------------
        Dim currentRow As DataRow
        Dim currentLine As String
        Dim FileToSave As SaveFileDialog
        Dim myStreamWriter As StreamWriter
        Dim myFilter As String

        Try
            FileToSave = New SaveFileDialog
            FileToSave.Filter = "txt files (*.txt)|*.txt"
            ' A cancelled dialog writes nothing and shows no message.
            If FileToSave.ShowDialog = DialogResult.OK Then
                Cursor.ShowWaitCursor(True)
                myStreamWriter = New StreamWriter(FileToSave.FileName)
                ' Each data line is the fields joined by gvSeperator, with a separator after the
                ' last field. The lookup columns are written as their descriptions, taken from
                ' iCategoryDescription, iSoundDescription and iRateDescription, not as ids.
                If Not myStreamWriter Is Nothing Then
                    'Create Column headers
                    currentLine = "Title,Director,Producer,Actors,Category,Released,Sound,Rating,Year,Play Time,Cost,Earnings,Awards,Awards No.,Nominations,Nominations No.,Remarks,Search,Image,RecordId"
                    myStreamWriter.WriteLine(currentLine)

                    If MyRecord > 0 Then
                        myFilter = "iRecordId=" & MyRecord
                        For Each currentRow In dtRecords.Select(myFilter)
                            ' The field order, from title through image, matches the order
                            ' pReadFileToDB reads when every optional flag is set. The record id
                            ' written after the image lies past the last field the import reads.
                            currentLine = currentRow("iTitle").ToString() & gvSeperator & currentRow("iDirector").ToString() & gvSeperator & currentRow("iProducer").ToString() & gvSeperator & currentRow("iActors").ToString() & gvSeperator & currentRow("iCategoryDescription").ToString() & gvSeperator & currentRow("iReleased").ToString() & gvSeperator & currentRow("iSoundDescription").ToString() & gvSeperator & currentRow("iRateDescription").ToString() & gvSeperator & currentRow("iYear").ToString() & gvSeperator & currentRow("iPlay").ToString() & gvSeperator & currentRow("iCost").ToString() & gvSeperator & currentRow("iEarnings").ToString() & gvSeperator & currentRow("iAwards").ToString() & gvSeperator & currentRow("iAwardsNo").ToString() & gvSeperator & currentRow("iNominations").ToString() & gvSeperator & currentRow("iNominationsNo").ToString() & gvSeperator & currentRow("iRemarks").ToString() & gvSeperator & currentRow("iSearch").ToString() & gvSeperator & currentRow("iImage").ToString() & gvSeperator & currentRow("iRecordId").ToString() & gvSeperator
                            myStreamWriter.WriteLine(currentLine)
                        Next
                    Else
                        For Each currentRow In dtRecords.Rows
                            'Export all Rows
                            currentLine = currentRow("iTitle").ToString() & gvSeperator & currentRow("iDirector").ToString() & gvSeperator & currentRow("iProducer").ToString() & gvSeperator & currentRow("iActors").ToString() & gvSeperator & currentRow("iCategoryDescription").ToString() & gvSeperator & currentRow("iReleased").ToString() & gvSeperator & currentRow("iSoundDescription").ToString() & gvSeperator & currentRow("iRateDescription").ToString() & gvSeperator & currentRow("iYear").ToString() & gvSeperator & currentRow("iPlay").ToString() & gvSeperator & currentRow("iCost").ToString() & gvSeperator & currentRow("iEarnings").ToString() & gvSeperator & currentRow("iAwards").ToString() & gvSeperator & currentRow("iAwardsNo").ToString() & gvSeperator & currentRow("iNominations").ToString() & gvSeperator & currentRow("iNominationsNo").ToString() & gvSeperator & currentRow("iRemarks").ToString() & gvSeperator & currentRow("iSearch").ToString() & gvSeperator & currentRow("iImage").ToString() & gvSeperator & currentRow("iRecordId").ToString() & gvSeperator
                            myStreamWriter.WriteLine(currentLine)
                        Next

                    End If
                    myStreamWriter.Close()
                    Cursor.ShowWaitCursor(False)
                    MsgBox("File exported successfully!", MsgBoxStyle.OkOnly, gvMsgHeader)
                End If
            End If
        Catch Exception As Exception
            MsgBox(Exception.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick an .sdf file name, hands it to SetPath and returns SetPath's result. When
    ''' the dialog is cancelled nothing is assigned, and the function returns False.
    ''' </summary>
    Public Function gpDBPath() As Boolean
        '-------------------------------------------------------------------
        'Function to assign a selected pathname to the database connection
        '-------------------------------------------------------------------
        Dim FileToSave As SaveFileDialog

        Try
            FileToSave = New SaveFileDialog
            FileToSave.Filter = "sdf files (*.sdf)|*.sdf"
            If FileToSave.ShowDialog = DialogResult.OK Then
                Cursor.ShowWaitCursor(True)

                If SetPath(FileToSave.FileName) Then
                    gpDBPath = True
                Else
                    gpDBPath = False
                End If
                Cursor.ShowWaitCursor(False)
            End If

        Catch Exception As Exception
            Cursor.ShowWaitCursor(False)
            gpDBPath = False
            MsgBox(Exception.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Function

    ''' <summary>
    ''' Moves the current database file into gvApplicationPath as data.sdf, stores that location
    ''' through WritePath, and then updates the three path globals to match.
    ''' </summary>
    Public Function gpDBDefaultPath() As Boolean
        '----------------------------------------------------------------------------------
        'Function to assign default pathname of database in the database connection string
        '----------------------------------------------------------------------------------

        Try
            ' Any answer other than Yes returns False and changes nothing.
            If MsgBox("This action will change database path and name to original settings." & Chr(13) & "Ok to continue?", MsgBoxStyle.YesNo, gvMsgHeader) = MsgBoxResult.Yes Then
                Cursor.ShowWaitCursor(True)
                ' The file is moved before any setting changes. If Move throws, for example
                ' because data.sdf already exists there, the stored path and the globals still
                ' point at the old file.
                System.IO.File.Move(gvCurrentDatabase, gvApplicationPath & "data.sdf")
                WritePath(gvApplicationPath, "data.sdf")
                gvCurrentFolder = gvApplicationPath
                gvDatabaseName = "data.sdf"
                ' gvCurrentDatabase is rebuilt from the new folder and name, so all three globals
                ' agree.
                gvCurrentDatabase = gvCurrentFolder & gvDatabaseName
                Cursor.ShowWaitCursor(False)
                gpDBDefaultPath = True
            End If
        Catch Exception As Exception
            Cursor.ShowWaitCursor(False)
            gpDBDefaultPath = False
            MsgBox(Exception.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one lookup row, but only when no record in tRecords still refers to it. MyFieldName
    ''' names both the column in tRecords and the key column in MyTableType, so the two columns must
    ''' share that name, as iCategoryId, iRateId and iSoundId do.
    ''' </summary>
    Public Function gfDBDeleteMaintRecord( _
    ByVal MyRecordId As Integer, _
    ByRef MyTableType As String, _
    ByVal MyFieldName As String) As Boolean

        Dim FlagCannotDelete As Integer
        Dim Oproot_Command As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_Command = Connection.CreateCommand

        'Check if record in use then no deletion is allowed
        Oproot_Command.CommandText = "Select Count(*) from trecords Where " & MyFieldName & " = " & MyRecordId
        Try
            Connection.Open()
            ' For example, if three records use category 2, the count is 3, the delete is refused
            ' and False is returned. With a count of 0, the same command object is reused for the
            ' delete.
            FlagCannotDelete = CType(Oproot_Command.ExecuteScalar(), Integer)
            If FlagCannotDelete > 0 Then
                MsgBox("Record cannot be deleted as it is being used.", MsgBoxStyle.OkOnly, gvMsgHeader)
                gfDBDeleteMaintRecord = False
            Else
                Oproot_Command.CommandText = "Delete from " & MyTableType & " Where " & MyFieldName & " = " & MyRecordId
                Oproot_Command.ExecuteNonQuery()
                MsgBox("Record deleted!", MsgBoxStyle.OkOnly, gvMsgHeader)
                gfDBDeleteMaintRecord = True
            End If
        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            gfDBDeleteMaintRecord = False
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch Exception As Exception
            Cursor.ShowWaitCursor(False)
            gfDBDeleteMaintRecord = False
            MsgBox(Exception.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            Connection.Close()
        End Try
    End Function


    ''' <summary>
    ''' Reads the stored schema number from tVersion for pCheckForDB. Only the first row is used,
    ''' and an empty table gives Nothing, which converts to 0.
    ''' </summary>
    Public Function fCheckDbVersion() As Integer
        Dim MyTempValue As Integer
        Dim Oproot_Command As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_Command = Connection.CreateCommand()

        Oproot_Command.CommandText = "Select iversion from tVersion"
        Try
            Connection.Open()
            MyTempValue = CType(Oproot_Command.ExecuteScalar(), Integer)
            Return MyTempValue
        Catch seException As SqlCeException
            ' A SqlCeException whose NativeError is 0 returns 1 without a message, and pDBUpgrade
            ' treats 1 by creating tVersion and the loan tables. Any other error is shown and
            ' returns 0, which skips the upgrade.
            If seException.NativeError = 0 Then
                Return 1
            Else
                Cursor.ShowWaitCursor(False)
                MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
                Return 0
            End If
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return 0
        Finally
            Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Brings an existing database to version 6 when myVersionNo differs from gvDBVersionNo. Below
    ''' 2, it creates tVersion and both loan tables with their indexes, then stamps 6. At exactly 2,
    ''' it zeroes iLoanDays in tLoanHistory and changes the stamp to 6. Above 2, it only changes the
    ''' stamp. The success message is shown after any of these paths.
    ''' </summary>
    Public Sub pDBUpgrade(ByVal myVersionNo As Short)
        If gvDBVersionNo <> myVersionNo Then

            Dim Oproot_Command As System.Data.SqlServerCe.SqlCeCommand
            Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
            Oproot_Command = Connection.CreateCommand
            Try
                Connection.Open()
                ' The three tests are separate Ifs, but their ranges do not overlap, so exactly
                ' one branch runs for any number.
                If myVersionNo < 2 Then
                    Oproot_Command.CommandText = "Create Table tVersion(iVersion int not null)"
                    Oproot_Command.ExecuteNonQuery()
                    Oproot_Command.CommandText = pCreateTableLoan()
                    Oproot_Command.ExecuteNonQuery()
                    Oproot_Command.CommandText = "CREATE INDEX idxLoan_RecordId ON tLoan (iRecordId)"
                    Oproot_Command.Prepare()
                    Oproot_Command.ExecuteNonQuery()
                    Oproot_Command.CommandText = pCreateTableLoanHistory()
                    Oproot_Command.ExecuteNonQuery()
                    Oproot_Command.CommandText = "CREATE INDEX idxLoanHistroy_RecordId ON tLoanHistory (iRecordId)"
                    Oproot_Command.Prepare()
                    Oproot_Command.ExecuteNonQuery()
                    Oproot_Command.CommandText = "CREATE INDEX idxLoanHistroy_Title ON tLoanHistory (iTitle)"
                    Oproot_Command.Prepare()
                    Oproot_Command.ExecuteNonQuery()
                    Oproot_Command.CommandText = "CREATE INDEX idxLoanHistroy_Owner ON tLoanHistory (iOwner)"
                    Oproot_Command.Prepare()
                    Oproot_Command.ExecuteNonQuery()
                    Oproot_Command.CommandText = "CREATE INDEX idxLoanHistroy_DateOut ON tLoanHistory (iDateOut)"
                    Oproot_Command.Prepare()
                    Oproot_Command.ExecuteNonQuery()
                    Oproot_Command.CommandText = "CREATE INDEX idxLoanHistroy_LoanDays ON tLoanHistory (iLoanDays)"
                    Oproot_Command.Prepare()
                    Oproot_Command.ExecuteNonQuery()
                    Oproot_Command.CommandText = "update tLoanHistory set iLoanDays=0"
                    Oproot_Command.Prepare()
                    Oproot_Command.ExecuteNonQuery()

                    ' A file below version 2 has no tVersion row yet, so the stamp is inserted
                    ' rather than updated.
                    Oproot_Command.CommandText = "Insert into tVersion(iVersion) Values(6)"
                    Oproot_Command.Prepare()
                    Oproot_Command.ExecuteNonQuery()

                End If
                If myVersionNo = 2 Then
                    ' At version 2 the loan tables already exist, as pCreateDB makes them, so only
                    ' iLoanDays is reset and the stamp changed.
                    Oproot_Command.CommandText = "update tLoanHistory set iLoanDays=0"
                    Oproot_Command.Prepare()
                    Oproot_Command.ExecuteNonQuery()

                    Oproot_Command.CommandText = "update tVersion set iVersion=6"
                    Oproot_Command.Prepare()
                    Oproot_Command.ExecuteNonQuery()
                End If
                If myVersionNo > 2 Then
                    Oproot_Command.CommandText = "update tVersion set iVersion=6"
                    Oproot_Command.Prepare()
                    Oproot_Command.ExecuteNonQuery()
                End If
                MsgBox("Database upgraded to V1.06", MsgBoxStyle.OkOnly, gvMsgHeader)
            Catch seException As SqlCeException
                Cursor.ShowWaitCursor(False)
                MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Catch eException As Exception
                Cursor.ShowWaitCursor(False)
                MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Finally
                Connection.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Shows the loan of one record in four controls. Status and borrower are reset first, so a
    ''' record with no tLoan row shows Available with an empty name. The two date pickers keep
    ''' whatever they showed before. If several loan rows exist, the last one read wins.
    ''' </summary>
    Public Sub pLoadLoanDetails( _
    ByVal recordId As Integer, _
    ByRef MyDate1 As brarorix.DateTimePickerControl.DateTimePicker, _
    ByRef MyDate2 As brarorix.DateTimePickerControl.DateTimePicker, _
    ByRef MyText As System.Windows.Forms.TextBox, _
    ByRef MyStatus As System.Windows.Forms.TextBox)
        Dim Oproot_loan As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_loan = Connection.CreateCommand()
        Oproot_loan.CommandText = "Select * from tloan where iRecordid = " & recordId
        Try
            Connection.Open()
            MyStatus.Text = "Available"
            MyText.Text = ""
            Dim myDataReader As SqlCeDataReader = Oproot_loan.ExecuteReader()
            While myDataReader.Read()
                MyText.Text = CType(myDataReader.Item("iToWhom"), String)
                MyDate1.Value = CType(myDataReader.Item("iDateOut"), Date)
                MyDate2.Value = CType(myDataReader.Item("iDateIn"), Date)
                MyStatus.Text = "Loaned Out"
            End While
        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        Finally
            Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds a new loan for a record or, for any other iUpdateType, changes the dates and borrower
    ''' of the existing loan row with that iRecordId. Returns True only when the command runs.
    ''' </summary>
    Public Function fLoanUpdate( _
    ByVal iUpdateType As String, _
    ByVal MyRecordId As Integer, _
    ByVal MyTitle As String, _
    ByVal MyOwner As String, _
    ByVal MyDateOut As Date, _
    ByVal MyDateIn As Date, _
    ByVal MyWhom As String) As Boolean

        Dim Oproot_Loan As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_Loan = Connection.CreateCommand()

        Cursor.ShowWaitCursor(True)

        If iUpdateType = "Insert" Then
            ' Title and owner are written only on insert, and an update keeps the stored ones. The
            ' update parameter list has no iTitle or iOwner, which is why those two values are set
            ' only in the Insert case below.
            Oproot_Loan.CommandText = "Insert into tLoan(iRecordId,iTitle,iOwner,iDateOut,iDateIn,iToWhom) Values(?,?,?,?,?,?)"
            Oproot_Loan.Parameters.Add(New SqlCeParameter("iRecordId", SqlDbType.Int))
            Oproot_Loan.Parameters.Add(New SqlCeParameter("iTitle", SqlDbType.NVarChar, 50))
            Oproot_Loan.Parameters.Add(New SqlCeParameter("iOwner", SqlDbType.NVarChar, 50))
            Oproot_Loan.Parameters.Add(New SqlCeParameter("iDateOut", SqlDbType.DateTime))
            Oproot_Loan.Parameters.Add(New SqlCeParameter("iDateIn", SqlDbType.DateTime))
            Oproot_Loan.Parameters.Add(New SqlCeParameter("iToWhom", SqlDbType.NVarChar, 50))
        Else
            ' Parameters follow the placeholder order: the three Set values first, then the record
            ' id for the Where clause.
            Oproot_Loan.CommandText = "Update tLoan set iDateOut=?,iDateIn=?,iToWhom=? Where iRecordId=?"
            Oproot_Loan.Parameters.Add(New SqlCeParameter("iDateOut", SqlDbType.DateTime))
            Oproot_Loan.Parameters.Add(New SqlCeParameter("iDateIn", SqlDbType.DateTime))
            Oproot_Loan.Parameters.Add(New SqlCeParameter("iToWhom", SqlDbType.NVarChar, 50))
            Oproot_Loan.Parameters.Add(New SqlCeParameter("iRecordId", SqlDbType.Int))
        End If

        Connection.Open()
        Try
            ' iRecordId is in both parameter lists, so it is set in both cases.
            Oproot_Loan.Parameters("iRecordId").Value = MyRecordId
            If iUpdateType = "Insert" Then
                Oproot_Loan.Parameters("iTitle").Value = MyTitle
                Oproot_Loan.Parameters("iOwner").Value = MyOwner
            End If
            Oproot_Loan.Parameters("iDateOut").Value = MyDateOut
            Oproot_Loan.Parameters("iDateIn").Value = MyDateIn
            Oproot_Loan.Parameters("iToWhom").Value = MyWhom
            Oproot_Loan.Prepare()
            Oproot_Loan.ExecuteNonQuery()
            Cursor.ShowWaitCursor(False)
            If iUpdateType = "Insert" Then
                MsgBox("Record inserted successfully.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Else
                MsgBox("Record updated successfully.", MsgBoxStyle.OkOnly, gvMsgHeader)
            End If
            Return True

        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Finally
            Connection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Removes the loan row of a record without writing any history, unlike fLoanReturn.
    ''' </summary>
    Public Function fLoanDelete(ByVal MyRecordId As Integer) As Boolean

        Dim Oproot_Loan As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_Loan = Connection.CreateCommand()

        Cursor.ShowWaitCursor(True)
        Oproot_Loan.CommandText = "Delete from tLoan Where iRecordId=?"
        Oproot_Loan.Parameters.Add(New SqlCeParameter("iRecordId", SqlDbType.Int))
        Connection.Open()
        Try
            Oproot_Loan.Parameters("iRecordId").Value = MyRecordId
            Oproot_Loan.ExecuteNonQuery()
            Cursor.ShowWaitCursor(False)
            MsgBox("Loan cancelled!", MsgBoxStyle.OkOnly, gvMsgHeader)
            Return True
        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Finally
            Connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Closes a loan by copying it into tLoanHistory with its length in days and then deleting it
    ''' from tLoan. The delete runs only after the history insert has succeeded, so a loan is never
    ''' removed here without its history row.
    ''' </summary>
    Public Function fLoanReturn( _
    ByVal MyRecordId As Integer, _
    ByVal MyTitle As String, _
    ByVal MyOwner As String, _
    ByVal MyDateOut As Date, _
    ByVal MyDateIn As Date, _
    ByVal MyWhom As String) As Boolean

        Dim Oproot_History As System.Data.SqlServerCe.SqlCeCommand
        Dim Oproot_Loan As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_History = Connection.CreateCommand()

        Cursor.ShowWaitCursor(True)

        Oproot_History.CommandText = "Insert into tLoanHistory(iRecordId,iTitle,iOwner,iToWhom,iDateOut,iLoanDays) Values(?,?,?,?,?,?)"
        Oproot_History.Parameters.Add(New SqlCeParameter("iRecordId", SqlDbType.Int))
        Oproot_History.Parameters.Add(New SqlCeParameter("iTitle", SqlDbType.NVarChar, 50))
        Oproot_History.Parameters.Add(New SqlCeParameter("iOwner", SqlDbType.NVarChar, 50))
        Oproot_History.Parameters.Add(New SqlCeParameter("iToWhom", SqlDbType.NVarChar, 50))
        Oproot_History.Parameters.Add(New SqlCeParameter("iDateOut", SqlDbType.DateTime))
        Oproot_History.Parameters.Add(New SqlCeParameter("iLoanDays", SqlDbType.Int))

        Oproot_Loan = Connection.CreateCommand()
        Oproot_Loan.CommandText = "Delete from tLoan Where iRecordId=?"
        Oproot_Loan.Parameters.Add(New SqlCeParameter("iRecordId", SqlDbType.Int))

        Connection.Open()
        Try

            Oproot_History.Parameters("iRecordId").Value = MyRecordId
            Oproot_History.Parameters("iTitle").Value = MyTitle
            Oproot_History.Parameters("iOwner").Value = MyOwner
            Oproot_History.Parameters("iToWhom").Value = MyWhom
            Oproot_History.Parameters("iDateOut").Value = MyDateOut
            ' Days are counted inclusively on dates alone. Out on the 1st and in on the 3rd gives
            ' 2 plus 1, so 3, and a same-day return gives 1. The .Date calls drop the time of day
            ' first.
            Oproot_History.Parameters("iLoanDays").Value = DateDiff(DateInterval.Day, MyDateOut.Date, MyDateIn.Date) + 1
            Oproot_History.Prepare()
            Oproot_History.ExecuteNonQuery()

            Oproot_Loan.Parameters("iRecordId").Value = MyRecordId
            Oproot_Loan.ExecuteNonQuery()

            Cursor.ShowWaitCursor(False)
            MsgBox("Record updated.", MsgBoxStyle.OkOnly, gvMsgHeader)
            Return True

        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Finally
            Connection.Close()
        End Try
    End Function

    Public Function fSearchLoanDB( _
    ByVal SQLText As String, _
    ByVal MyParam As Boolean) As Boolean

        'Check if user wants to print Due Loans

        dsLoan.Clear()
        Dim connection As SqlCeConnection
        Dim dataAdapter As SqlCeDataAdapter
        Dim parameter As SqlCeParameter

        connection = New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        dataAdapter = New SqlCeDataAdapter
        dataAdapter.SelectCommand = New SqlCeCommand(SQLText, connection)

        If MyParam Then
            parameter = New SqlCeParameter("@DateDue", SqlDbType.DateTime)
            dataAdapter.SelectCommand.Parameters.Add(parameter)
            ' Today has no time part, so @DateDue holds midnight of the current date.
            parameter.Value = Today
        End If
        Try
            dataAdapter.Fill(dsLoan, "tLoan")
            fSearchLoanDB = True
        Catch ex As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            fSearchLoanDB = False
        Catch eException As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(eException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            fSearchLoanDB = False
        Finally
            connection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes loans from dtLoan to a text file the user picks: the row for MyRecord when it is
    ''' above 0, otherwise every row. Each line holds title, owner, borrower, date out, date in and
    ''' record id, joined by gvSeperator with a trailing separator. The dates are written through
    ''' ToString, so their format follows the current culture.
    ''' </summary>
    Public Sub gpDbLoanExport(ByVal MyRecord As Integer)
        '---------------------------------------------------------------
        'Function to export current datatable or selection to a CSV file
        '---------------------------------------------------------------
        Dim currentRow As DataRow
        Dim currentLine As String
        Dim FileToSave As SaveFileDialog
        Dim myStreamWriter As StreamWriter
        Dim myFilter As String

        Try
            FileToSave = New SaveFileDialog
            FileToSave.Filter = "txt files (*.txt)|*.txt"
            If FileToSave.ShowDialog = DialogResult.OK Then
                Cursor.ShowWaitCursor(True)
                myStreamWriter = New StreamWriter(FileToSave.FileName)
                If Not myStreamWriter Is Nothing Then
                    'Create Column headers
                    currentLine = "Title,Director,To Whom,Date Out,Date Due,RecordId,"
                    myStreamWriter.WriteLine( _
                    currentLine)

                    If MyRecord > 0 Then
                        myFilter = "iRecordId=" & MyRecord
                        For Each currentRow In dtLoan.Select(myFilter)
                            currentLine = currentRow("iTitle").ToString() & Declarations.gvSeperator & _
                            currentRow("iOwner").ToString() & Declarations.gvSeperator & _
                            currentRow("iToWhom").ToString() & Declarations.gvSeperator & _
                            currentRow("iDateOut").ToString() & Declarations.gvSeperator & _
                            currentRow("iDateIn").ToString() & Declarations.gvSeperator & _
                            currentRow("iRecordId").ToString() & Declarations.gvSeperator
                            myStreamWriter.WriteLine(currentLine)
                        Next
                    Else
                        For Each currentRow In dtLoan.Rows
                            'Export all Rows
                            currentLine = currentRow("iTitle").ToString() & Declarations.gvSeperator & _
                            currentRow("iOwner").ToString() & Declarations.gvSeperator & _
                            currentRow("iToWhom").ToString() & Declarations.gvSeperator & _
                            currentRow("iDateOut").ToString() & Declarations.gvSeperator & _
                            currentRow("iDateIn").ToString() & Declarations.gvSeperator & _
                            currentRow("iRecordId").ToString() & Declarations.gvSeperator
                            myStreamWriter.WriteLine(currentLine)
                        Next

                    End If
                    myStreamWriter.Close()
                    Cursor.ShowWaitCursor(False)
                    MsgBox("File exported successfully.", MsgBoxStyle.OkOnly, gvMsgHeader)
                End If
            End If
        Catch Exception As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(Exception.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Sub
    Public Sub gpRemoveRow(ByVal MyRecordId As Integer)
        'Remove deleted row from the table to display changes
        Dim foundRows() As DataRow
        Dim CurrRw As DataRow
        Dim MySelect As String

        ' Every loan row of the record is removed. Select returns an array, so removing rows while
        ' looping over it does not disturb the loop.
        MySelect = "iRecordId=" & MyRecordId
        foundRows = dtLoan.Select(MySelect)
        For Each CurrRw In foundRows
            dtLoan.Rows.Remove(CurrRw)
        Next
    End Sub

    ''' <summary>
    ''' Builds and runs a grouped statistics query and stores up to ten result groups in gvReport1
    ''' and gvReport2 for display and for gpDbExportRp. MySer1, MySer2 and MyGrp index gvField and
    ''' gvType to choose the two measured columns and the grouping column. MyCal1 and MyCal2 name
    ''' the SQL aggregate for each measure, and an empty name leaves that measure out. At least one
    ''' of MyCal1 and MyCal2 must be non-empty for a query text to be built.
    ''' </summary>
    Public Function gfReport( _
    ByVal MyDate As Integer, _
    ByVal MyDate1 As String, _
    ByVal MyDate2 As String, _
    ByVal MyCal1 As String, _
    ByVal MySer1 As Integer, _
    ByVal MyCal2 As String, _
    ByVal MySer2 As Integer, _
    ByVal MyGrp As Integer) As Boolean

        Dim MyField1 As String
        Dim MyField2 As String
        Dim sqlstringGrp As String
        Dim Oproot_Command As System.Data.SqlServerCe.SqlCeCommand
        Dim Connection As New SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Oproot_Command = Connection.CreateCommand()
        Dim MyCounter As Short
        Dim rdr As SqlCeDataReader
        Dim grpField As String
        Cursor.ShowWaitCursor(True)

        ' An entry whose gvType is 5 is read through its id column, so a field Category would
        ' become t.iCategoryid. Other entries use t.i plus the field name.
        If gvType(MySer1) = 5 Then
            MyField1 = "t.i" & gvField(MySer1) & "id"
        Else
            MyField1 = "t.i" & gvField(MySer1)

        End If

        If gvType(MySer2) = 5 Then
            MyField2 = "t.i" & gvField(MySer2) & "id"
        Else
            MyField2 = "t.i" & gvField(MySer2)
        End If
        ' For a grouping entry of that type, the query joins tRecords with the table named t plus
        ' the field and groups by that table's description. Example with gvField(MyGrp)
        ' "Category", MyCal1 "Count" and a title measure: Select Count(t.iTitle),m.idescription
        ' from tRecords t,tCategory m Where t.iCategoryid=m.iCategoryid Group By m.idescription
        ' order by m.idescription.
        If gvType(MyGrp) = 5 Then
            grpField = gvField(MyGrp) & "id"
            If MyCal1 <> "" And MyCal2 = "" Then
                sqlstringGrp = "Select " & MyCal1 & "(" & MyField1 & "),m.idescription from tRecords t,t" & gvField(MyGrp) & " m"
            ElseIf MyCal1 = "" And MyCal2 <> "" Then
                sqlstringGrp = "Select " & MyCal2 & "(" & MyField2 & "),m.idescription from tRecords t,t" & gvField(MyGrp) & " m"
            ElseIf MyCal1 <> "" And MyCal2 <> "" Then
                sqlstringGrp = "Select " & MyCal1 & "(" & MyField1 & ")," & MyCal2 & "(" & MyField2 & "),m.idescription from tRecords t,t" & gvField(MyGrp) & " m"
            End If
            sqlstringGrp &= " Where t.i" & grpField & "=m.i" & grpField
            sqlstringGrp &= " Group By m.idescription order by m.idescription"
        Else
            ' Otherwise the grouping column is read directly from the table named by gvDBTable.
            ' The results are then grouped and ordered by that column's own values.
            grpField = gvField(MyGrp)
            If MyCal1 <> "" And MyCal2 = "" Then
                sqlstringGrp = "Select " & MyCal1 & "(" & MyField1 & "),t.i" & grpField & " from " & gvDBTable & " t"
            ElseIf MyCal1 = "" And MyCal2 <> "" Then
                sqlstringGrp = "Select " & MyCal2 & "(" & MyField2 & "),t.i" & grpField & " from " & gvDBTable & " t"
            ElseIf MyCal1 <> "" And MyCal2 <> "" Then
                sqlstringGrp = "Select " & MyCal1 & "(" & MyField1 & ")," & MyCal2 & "(" & MyField2 & "),t.i" & grpField & " from " & gvDBTable & " t"
            End If
            sqlstringGrp &= " Group By t.i" & grpField & " order by t.i" & grpField & ""
        End If
        Try
            Oproot_Command.CommandText = sqlstringGrp
            Connection.Open()
            rdr = Oproot_Command.ExecuteReader()

            'Initialise the result table
            For MyCounter = 0 To 10
                ' Both measures and the labels are cleared for slots 0 to 10 before reading. Slots
                ' past the last group therefore keep zero and an empty label.
                gvReport1(1, MyCounter) = 0 'Count
                gvReport1(2, MyCounter) = 0 'Avg
                gvReport2(MyCounter) = ""
            Next
            ' Slots 1 to 10 take at most ten groups, in description order. Slot 0 is reset but
            ' never filled.
            MyCounter = 0

            ' And does not short-circuit, so with more than ten groups Read is still called once
            ' more when the counter reaches ten, and that row is ignored.
            While rdr.Read() And MyCounter < 10
                MyCounter += 1
                ' CLng rounds half to even, so 7.5 becomes 8 and 6.5 becomes 6, and a DBNull
                ' aggregate throws into the general handler. With a single aggregate, the value
                ' lands in row 1 whether MyCal1 or MyCal2 supplied it.
                gvReport1(1, MyCounter) = CLng(rdr.GetValue(0))
                ' With two aggregates, the description is the third column and the second measure
                ' fills row 2. With one aggregate, the description is the second column and row 2
                ' keeps its zero.
                If MyCal1 <> "" And MyCal2 <> "" Then
                    gvReport1(2, MyCounter) = CLng(rdr.GetValue(1))
                    gvReport2(MyCounter) = rdr.GetValue(2)
                Else
                    gvReport2(MyCounter) = rdr.GetValue(1)
                End If
            End While

            Cursor.ShowWaitCursor(False)
            Return True
        Catch seException As SqlCeException
            Cursor.ShowWaitCursor(False)
            MsgBox(seException.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Catch Exception As Exception
            Cursor.ShowWaitCursor(False)
            MsgBox(Exception.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
            Return False
        Finally
            Connection.Close()
        End Try
    End Function


    ''' <summary>
    ''' Writes the ten report slots left by gfReport to a text file the user picks, after a single
    ''' title line. Each line holds the slot letter, the group label and the two measures, each
    ''' followed by gvSeperator. A cancelled dialog writes nothing.
    ''' </summary>
    Public Sub gpDbExportRp()
        '---------------------------------------------------------------
        'Function to export current datatable or selection to a CSV file
        '---------------------------------------------------------------
        Dim currentLine As String
        Dim FileToSave As SaveFileDialog
        Dim myStreamWriter As StreamWriter
        Dim myLetters As String
        Dim mySub As Short

        Try
            FileToSave = New SaveFileDialog
            FileToSave.Filter = "txt files (*.txt)|*.txt"
            If FileToSave.ShowDialog = DialogResult.OK Then
                Cursor.ShowWaitCursor(True)
                myStreamWriter = New StreamWriter(FileToSave.FileName)
                If Not myStreamWriter Is Nothing Then
                    currentLine = "Selnorex Movies Statistic Report"
                    myStreamWriter.WriteLine(currentLine)
                    ' Rows are labelled A to J for slots 1 to 10. All ten lines are written even
                    ' when fewer groups were read, carrying zeros and empty labels.
                    myLetters = "ABCDEFGHIJ"
                    mySub = 1
                    Do
                        currentLine = Mid(myLetters, mySub, 1) & Declarations.gvSeperator & _
                        gvReport2(mySub) & Declarations.gvSeperator & _
                        gvReport1(1, mySub) & Declarations.gvSeperator & _
                        gvReport1(2, mySub) & Declarations.gvSeperator
                        myStreamWriter.WriteLine(currentLine)
                        mySub += 1
                    Loop Until mySub > 10
                    myStreamWriter.Close()
                    Cursor.ShowWaitCursor(False)
                    MsgBox("File exported successfully!", MsgBoxStyle.OkOnly, gvMsgHeader)
                End If
            End If
        Catch Exception As Exception
            MsgBox(Exception.Message, MsgBoxStyle.OkOnly, gvMsgHeader)
        End Try
    End Sub


End Module
