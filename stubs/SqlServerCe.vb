' Stand-in for System.Data.SqlServerCe, the SQL Server Compact engine of the Pocket PC, which is
' not to be had here. It keeps the members that brarorix calls and does their work on a SQLite
' file through Mono.Data.Sqlite: "?" markers bind by position in the order the parameters were
' added, SQL CE's "int Identity(1,1) Primary Key" numbers rows from 1, and engine errors arrive
' as SqlCeException, whose NativeError is 0 for a table that does not exist.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.SqlServerCe

    Public Class SqlCeException
        Inherits Exception

        Private mNativeError As Integer

        Friend Sub New(ByVal MyMessage As String, ByVal MyNativeError As Integer, ByVal MyInner As Exception)
            MyBase.New(MyMessage, MyInner)
            mNativeError = MyNativeError
        End Sub

        Public ReadOnly Property NativeError() As Integer
            Get
                Return mNativeError
            End Get
        End Property

        ''' <summary>
        ''' Runs an engine call and hands any SQLite error on as a SqlCeException.
        ''' </summary>
        Friend Shared Function Run(Of T)(ByVal MyCall As Func(Of T)) As T
            Try
                Return MyCall()
            Catch ex As SqliteException
                Dim MyNative As Integer = CInt(ex.ErrorCode)
                If ex.Message.IndexOf("no such table", StringComparison.OrdinalIgnoreCase) >= 0 Then MyNative = 0
                Throw New SqlCeException(ex.Message, MyNative, ex)
            End Try
        End Function
    End Class

    Public Class SqlCeConnection

        Friend FileName As String
        Friend Sqlite As SqliteConnection
        Private mReaders As New List(Of SqliteDataReader)

        ''' <summary>
        ''' MyConnectionString is "DataSource=file".
        ''' </summary>
        Public Sub New(ByVal MyConnectionString As String)
            FileName = MyConnectionString.Substring(MyConnectionString.IndexOf("="c) + 1)
        End Sub

        Public Sub Open()
            Sqlite = New SqliteConnection("Data Source=" & FileName & ";FailIfMissing=True")
            SqlCeException.Run(Function() As Object
                                   Sqlite.Open()
                                   Return Nothing
                               End Function)
        End Sub

        Public Sub Close()
            For Each MyReader As SqliteDataReader In mReaders
                MyReader.Close()
            Next
            mReaders.Clear()
            If Sqlite IsNot Nothing Then Sqlite.Close()
            Sqlite = Nothing
        End Sub

        Public Function CreateCommand() As SqlCeCommand
            Return New SqlCeCommand(Nothing, Me)
        End Function

        Friend Sub AddReader(ByVal MyReader As SqliteDataReader)
            mReaders.Add(MyReader)
        End Sub
    End Class

    Public Class SqlCeParameter

        Friend ParameterName As String
        Public Value As Object

        Public Sub New(ByVal MyName As String, ByVal MyType As SqlDbType)
            ParameterName = MyName
        End Sub

        Public Sub New(ByVal MyName As String, ByVal MyType As SqlDbType, ByVal MySize As Integer)
            ParameterName = MyName
        End Sub

        Public Sub New(ByVal MyName As String, ByVal MyValue As Object)
            ParameterName = MyName
            Value = MyValue
        End Sub
    End Class

    Public Class SqlCeParameterCollection
        Implements IEnumerable(Of SqlCeParameter)

        Private mList As New List(Of SqlCeParameter)

        Public Function Add(ByVal MyParameter As SqlCeParameter) As SqlCeParameter
            mList.Add(MyParameter)
            Return MyParameter
        End Function

        Default Public ReadOnly Property Item(ByVal MyName As String) As SqlCeParameter
            Get
                Return mList.Find(Function(p) String.Equals(p.ParameterName, MyName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of SqlCeParameter) Implements IEnumerable(Of SqlCeParameter).GetEnumerator
            Return mList.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    Public Class SqlCeCommand

        Public CommandText As String
        Private mConnection As SqlCeConnection
        Private mParameters As New SqlCeParameterCollection

        Public Sub New(ByVal MyText As String, ByVal MyConnection As SqlCeConnection)
            CommandText = MyText
            mConnection = MyConnection
        End Sub

        Friend ReadOnly Property Connection() As SqlCeConnection
            Get
                Return mConnection
            End Get
        End Property

        Public ReadOnly Property Parameters() As SqlCeParameterCollection
            Get
                Return mParameters
            End Get
        End Property

        ''' <summary>
        ''' SQLite prepares each statement as it runs it.
        ''' </summary>
        Public Sub Prepare()
        End Sub

        ''' <summary>
        ''' The SQLite command for this text, with SQL CE's identity columns in SQLite's form and the
        ''' parameters unnamed, so that they fill the ? markers in the order they were added.
        ''' </summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim MyText As String = Regex.Replace(CommandText, "int\s+Identity\s*\(\s*1\s*,\s*1\s*\)\s+Primary\s+Key", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
            Dim MyCommand As New SqliteCommand(MyText, mConnection.Sqlite)
            For Each MyParameter As SqlCeParameter In mParameters
                MyCommand.Parameters.Add(New SqliteParameter With {.Value = If(MyParameter.Value, DBNull.Value)})
            Next
            Return MyCommand
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return SqlCeException.Run(Function() ToSqlite().ExecuteNonQuery())
        End Function

        Public Function ExecuteScalar() As Object
            Return SqlCeException.Run(Function() ToSqlite().ExecuteScalar())
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Dim MyReader As SqliteDataReader = SqlCeException.Run(Function() ToSqlite().ExecuteReader())
            mConnection.AddReader(MyReader)
            Return New SqlCeDataReader(MyReader)
        End Function
    End Class

    Public Class SqlCeDataReader

        Private mReader As SqliteDataReader

        Friend Sub New(ByVal MyReader As SqliteDataReader)
            mReader = MyReader
        End Sub

        Public Function Read() As Boolean
            Return SqlCeException.Run(Function() mReader.Read())
        End Function

        Public Function GetString(ByVal MyOrdinal As Integer) As String
            Return mReader.GetString(MyOrdinal)
        End Function

        Public Function GetValue(ByVal MyOrdinal As Integer) As Object
            Return mReader.GetValue(MyOrdinal)
        End Function

        Default Public ReadOnly Property Item(ByVal MyName As String) As Object
            Get
                Return mReader(MyName)
            End Get
        End Property
    End Class

    Public Class SqlCeDataAdapter

        Public SelectCommand As SqlCeCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal MyText As String, ByVal MyConnection As SqlCeConnection)
            SelectCommand = New SqlCeCommand(MyText, MyConnection)
        End Sub

        ''' <summary>
        ''' Opens the connection for the fill and closes it again, as an adapter does.
        ''' </summary>
        Public Function Fill(ByVal MyDataSet As DataSet, ByVal MyTableName As String) As Integer
            SelectCommand.Connection.Open()
            Try
                Return SqlCeException.Run(Function() New SqliteDataAdapter(SelectCommand.ToSqlite()).Fill(MyDataSet, MyTableName))
            Finally
                SelectCommand.Connection.Close()
            End Try
        End Function
    End Class

    Public Class SqlCeEngine
        Implements IDisposable

        Private mFileName As String

        Public Sub New(ByVal MyConnectionString As String)
            mFileName = New SqlCeConnection(MyConnectionString).FileName
        End Sub

        ''' <summary>
        ''' Makes the empty database file; an existing file is not overwritten.
        ''' </summary>
        Public Sub CreateDatabase()
            If File.Exists(mFileName) Then
                Throw New SqlCeException("The database file already exists: " & mFileName, CInt(SQLiteErrorCode.CantOpen), Nothing)
            End If
            SqliteConnection.CreateFile(mFileName)
        End Sub

        ''' <summary>
        ''' Writes a compacted copy of the database to the destination file.
        ''' </summary>
        Public Sub Compact(ByVal MyDestination As String)
            Dim MySource As New SqlCeConnection("DataSource=" & mFileName)
            Dim MyCommand As SqlCeCommand = MySource.CreateCommand()
            MyCommand.CommandText = "VACUUM INTO ?"
            MyCommand.Parameters.Add(New SqlCeParameter("iDestination", New SqlCeConnection(MyDestination).FileName))
            MySource.Open()
            Try
                MyCommand.ExecuteNonQuery()
            Finally
                MySource.Close()
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
