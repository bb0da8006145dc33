''' <summary>
''' Program folder, saved settings and the helpers that DatabaseText and frmMain share.
''' </summary>
Module modUtility

    ''' <summary>
    ''' Settings lines: database folder, database name, registration mark.
    ''' </summary>
    Private Function SettingsFile() As String
        Return GetFileName() & Path.DirectorySeparatorChar & "settings.txt"
    End Function

    Private Function ReadSettings() As String()
        ' Three blank lines are the default, so indexes 0 to 2 exist even when the file is missing
        ' or short. Array.Copy takes at most three stored lines and ignores any more: a one-line
        ' file fills only the folder and leaves the name and mark blank.
        Dim MyLines() As String = {"", "", ""}
        If File.Exists(SettingsFile()) Then
            Dim MyStored() As String = File.ReadAllLines(SettingsFile())
            Array.Copy(MyStored, MyLines, Math.Min(MyStored.Length, 3))
        End If
        Return MyLines
    End Function

    Public Sub pGetCurrentFolder()
        ' The trailing separator matters because GetFileName appends "settings" directly: a base
        ' of "C:\app" becomes "C:\app\", which gives "C:\app\settings".
        gvApplicationPath = AppDomain.CurrentDomain.BaseDirectory
        If Not gvApplicationPath.EndsWith(Path.DirectorySeparatorChar) Then gvApplicationPath &= Path.DirectorySeparatorChar
    End Sub

    ''' <summary>
    ''' The settings folder, made by GetPath on the first start. Its contents are rewritten in
    ''' place, so its creation time stays the day the trial began.
    ''' </summary>
    Public Function GetFileName() As String
        Return gvApplicationPath & "settings"
    End Function

    Public Sub GetPath()
        ' On the first start, the folder is created and the settings are set to the application
        ' folder and "data.sdf". The mark line stays blank because ReadSettings pads it.
        If Not File.Exists(SettingsFile()) Then
            Directory.CreateDirectory(GetFileName())
            WritePath(gvApplicationPath, "data.sdf")
        End If
        Dim MyLines() As String = ReadSettings()
        gvCurrentFolder = MyLines(0)
        gvDatabaseName = MyLines(1)
    End Sub

    Public Sub WritePath(ByVal MyFolder As String, ByVal MyName As String)
        ' The settings are read before writing so that the mark on line three survives the
        ' rewrite.
        Dim MyLines() As String = ReadSettings()
        MyLines(0) = MyFolder
        MyLines(1) = MyName
        File.WriteAllLines(SettingsFile(), MyLines)
    End Sub

    Public Function SetPath(ByVal MyFileName As String) As Boolean
        Dim MyFolder As String = Path.GetDirectoryName(MyFileName) & Path.DirectorySeparatorChar
        ' The file is moved before anything is recorded. If File.Move throws, for example because
        ' the target already exists, the settings and the globals keep their old values, so True
        ' comes back only after a completed move.
        File.Move(gvCurrentDatabase, MyFileName)
        WritePath(MyFolder, Path.GetFileName(MyFileName))
        gvCurrentFolder = MyFolder
        gvDatabaseName = Path.GetFileName(MyFileName)
        ' This rebuilds the path from the same folder and name pair that GetPath reads back on the
        ' next start.
        gvCurrentDatabase = gvCurrentFolder & gvDatabaseName
        Return True
    End Function

    Public Function GetVersion() As String
        Return ReadSettings()(2)
    End Function

    Public Sub WriteVersion(ByVal MyValue As String)
        Dim MyLines() As String = ReadSettings()
        MyLines(2) = MyValue
        File.WriteAllLines(SettingsFile(), MyLines)
    End Sub

    ''' <summary>
    ''' Every field of MyLine ends with MySeperator; this returns field MyPiece, counted from 1.
    ''' </summary>
    Public Function fGetPiece(ByVal MyLine As String, ByVal MyPiece As Integer, ByVal MySeperator As String) As String
        ' A field counts only if a separator follows it: Split("a|b|", "|") gives {"a","b",""}, so
        ' UBound is 2 and pieces 1 and 2 are valid, but piece 3 throws.
        Dim MyFields() As String = Split(MyLine, MySeperator)
        ' The text after the last separator is not a field, so a line short of fields throws.
        If MyPiece < 1 Or MyPiece > UBound(MyFields) Then Throw New IndexOutOfRangeException("Field " & MyPiece & " is missing.")
        Return MyFields(MyPiece - 1)
    End Function

    Public Function pCreateTableLoan() As String
        ' These columns match, in name and order, the dtLoan columns declared in pDeclareColumns.
        Return "Create Table tLoan(iRecordId int not null,iTitle nvarchar(50),iOwner nvarchar(50),iDateOut datetime,iDateIn datetime,iToWhom nvarchar(50))"
    End Function

    Public Function pCreateTableLoanHistory() As String
        ' Unlike tLoan, iToWhom comes before iDateOut here, and iLoanDays takes the place of
        ' iDateIn.
        Return "Create Table tLoanHistory(iRecordId int not null,iTitle nvarchar(50),iOwner nvarchar(50),iToWhom nvarchar(50),iDateOut datetime,iLoanDays int)"
    End Function

    Public Sub pDeclareColumns()
        Dim MyColumn As String
        ' Clearing first lets this run again, since adding a column name that already exists would
        ' throw.
        dtRecords.Columns.Clear()
        dtLoan.Columns.Clear()
        For Each MyColumn In New String() {"iTitle", "iActors", "iDirector", "iReleased", "iProducer", "iAwards", "iNominations", "iSearch", "iRemarks", "iImage", "iSoundDescription", "iCategoryDescription", "iRateDescription"}
            dtRecords.Columns.Add(MyColumn, GetType(String))
        Next
        For Each MyColumn In New String() {"iRecordId", "iCategoryId", "iRateId", "iSoundId", "iYear", "iPlay", "iAwardsNo", "iNominationsNo"}
            dtRecords.Columns.Add(MyColumn, GetType(Integer))
        Next
        dtRecords.Columns.Add("iCost", GetType(Decimal))
        dtRecords.Columns.Add("iEarnings", GetType(Decimal))

        dtLoan.Columns.Add("iRecordId", GetType(Integer))
        dtLoan.Columns.Add("iTitle", GetType(String))
        dtLoan.Columns.Add("iOwner", GetType(String))
        dtLoan.Columns.Add("iDateOut", GetType(Date))
        dtLoan.Columns.Add("iDateIn", GetType(Date))
        dtLoan.Columns.Add("iToWhom", GetType(String))
    End Sub

End Module
