<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the program's message boxes, input boxes and file dialogs from a timer that ticks inside
''' their modal loops, and keeps the text of each message box shown.
''' </summary>
Public Class Boxes

    Public Shared Shown As New List(Of String)
    Private Shared Answers As New Queue(Of Object)
    Private Shared WithEvents Ticker As Timer

    ''' <summary>
    ''' Answers are taken in turn: a DialogResult for a message box (OK when none is queued), a
    ''' String for an input box or a file dialog (an empty one cancels the dialog).
    ''' </summary>
    Public Shared Sub Start(ByVal ParamArray MyAnswers() As Object)
        Shown.Clear()
        Answers.Clear()
        For Each MyAnswer As Object In MyAnswers
            Answers.Enqueue(MyAnswer)
        Next
        If Ticker IsNot Nothing Then Ticker.Dispose()
        Ticker = New Timer With {.Interval = 50}
        Ticker.Start()
    End Sub

    Private Shared Function NextAnswer(Of T)(ByVal MyDefault As T) As T
        If Answers.Count > 0 AndAlso TypeOf Answers.Peek() Is T Then Return CType(Answers.Dequeue(), T)
        Return MyDefault
    End Function

    Private Shared Function Field(ByVal MyObject As Object, ByVal MyType As Type, ByVal MyName As String) As Object
        Return MyType.GetField(MyName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(MyObject)
    End Function

    Private Shared Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each MyForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If MyForm.GetType().Name = "MessageBoxForm" Then
                Shown.Add(CStr(Field(MyForm, MyForm.GetType(), "msgbox_text")))
                MyForm.DialogResult = NextAnswer(DialogResult.OK)
                MyForm.Close()
            ElseIf MyForm.GetType().Name = "DialogForm" Then
                Dim MyDialog As Object = Field(MyForm, MyForm.GetType(), "owner")
                Dim MyFile As String = NextAnswer("")
                CType(Field(MyDialog, GetType(FileDialog), "fileNameComboBox"), ComboBox).Text = MyFile
                CType(Field(MyDialog, GetType(FileDialog), If(MyFile = "", "cancelButton", "openSaveButton")), Button).PerformClick()
            ElseIf MyForm.GetType() Is GetType(Form) Then
                Shown.Add(MyForm.Text)
                MyForm.Controls.OfType(Of TextBox)().First().Text = NextAnswer("")
                MyForm.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
            End If
        Next
    End Sub

End Class

''' <summary>
''' Starts the program and puts records in its database.
''' </summary>
Public Module Program

    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar

    Private LastMain As frmMain

    ''' <summary>
    ''' Starts frmMain as Sub Main does, after closing the one started before; a first start has no
    ''' settings and no database. The closed form's grids let go of the shared tables first.
    ''' </summary>
    Public Function StartMain(Optional ByVal MyFirstStart As Boolean = True) As frmMain
        CloseMain()
        If MyFirstStart Then
            If Directory.Exists(Folder & "settings") Then Directory.Delete(Folder & "settings", True)
            For Each MyFile As String In Directory.GetFiles(Folder, "*.sdf")
                File.Delete(MyFile)
            Next
        End If
        Boxes.Start()
        LastMain = New frmMain
        LastMain.Show()
        Return LastMain
    End Function

    Public Sub CloseMain()
        If LastMain IsNot Nothing AndAlso Not LastMain.IsDisposed Then
            LastMain.dgdEnquire.DataSource = Nothing
            LastMain.dgdLoan.DataSource = Nothing
            LastMain.Close()
        End If
    End Sub

    Public Sub AddRecord(ByVal MyTitle As String, ByVal MyCategory As String, ByVal MyYear As Integer, ByVal MyCost As Double, ByVal MyNominations As Integer)
        pUpdateDbDetails("Insert", MyTitle, "Director " & MyTitle, "", "", 1, fRetrieveId("tCategory", "iCategoryId", MyCategory, "iDescription"), 1, "", "", 0, MyNominations, MyCost, 0, MyYear, 0, "", "", "", "", 0)
    End Sub

    Public Function Scalar(ByVal MySql As String) As Object
        Dim MyConnection As New System.Data.SqlServerCe.SqlCeConnection("DataSource=" & gvCurrentDatabase)
        Dim MyCommand As System.Data.SqlServerCe.SqlCeCommand = MyConnection.CreateCommand()
        MyCommand.CommandText = MySql
        MyConnection.Open()
        Try
            Return MyCommand.ExecuteScalar()
        Finally
            MyConnection.Close()
        End Try
    End Function

    ''' <summary>
    ''' Raises a control's Click as a tap does.
    ''' </summary>
    Public Sub Tap(ByVal MyControl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(MyControl, New Object() {EventArgs.Empty})
    End Sub

End Module
