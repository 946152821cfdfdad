'========================================================================================================
'　Stand-in for the Jet OLE DB provider (System.Data.OleDb, which Mono does not implement), compiled
'　into Fensario off Windows. Only the classes and members that MoAdoNet and ClAdoNet call. The SQL
'　goes to SQLite through Mono.Data.Sqlite: the DATA SOURCE file is a SQLite database, Jet's `&` joins
'　text as `||`, Jet's StrConv, Format and Now are SQLite functions, and Jet's Text driver
'　([Text;database=FOLDER].[FILE]) reads FILE, in Shift_JIS with the column names on its first line.
'========================================================================================================
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend loSqlite As SqliteConnection
        Friend loPending As OleDbTransaction

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetStrConv))
            SqliteFunction.RegisterFunction(GetType(JetFormat))
            SqliteFunction.RegisterFunction(GetType(JetNow))
        End Sub

        Public Sub Open()
            Dim lsFile As String = ""
            ' The string is cut at every semicolon with no regard to quotes, whereas OLE DB
            ' connection strings may quote a value that holds a semicolon.
            For Each lsPart As String In ConnectionString.Split(";"c)
                If lsPart.Trim.StartsWith("DATA SOURCE=", StringComparison.OrdinalIgnoreCase) Then
                    lsFile = lsPart.Substring(lsPart.IndexOf("="c) + 1).Trim.Replace("\", "/")
                End If
            Next
            ' Jet opens an existing database only; SQLite would make a new one.
            If File.Exists(lsFile) = False Then Throw New FileNotFoundException("データベースが存在しません。", lsFile)
            loSqlite = New SqliteConnection("Data Source=" & lsFile)
            loSqlite.Open()
        End Sub

        Public Sub Close()
            If loSqlite IsNot Nothing Then loSqlite.Close()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Me)
        End Function
    End Class

    Public Class OleDbTransaction
        Private loConnection As OleDbConnection
        Private loTransaction As SqliteTransaction

        Friend Sub New(hoConnection As OleDbConnection)
            loConnection = hoConnection
            loTransaction = hoConnection.loSqlite.BeginTransaction()
            hoConnection.loPending = Me
        End Sub

        Public Sub Commit()
            loTransaction.Commit()
            loConnection.loPending = Nothing
        End Sub

        Public Sub Rollback()
            loTransaction.Rollback()
            loConnection.loPending = Nothing
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Private loCommand As SqliteCommand
        Private loConnection As OleDbConnection
        Public Property Transaction As OleDbTransaction

        Public Sub New(hsSQL As String, hoConnection As OleDbConnection)
            loConnection = hoConnection
            loCommand = New SqliteCommand(funcJetSQL(hsSQL, hoConnection), hoConnection.loSqlite)
        End Sub

        ''' <summary>As OLE DB: while the connection has a pending transaction, a command must carry it.</summary>
        Friend Sub subTransactionCheck()
            If loConnection.loPending IsNot Nothing AndAlso Transaction IsNot loConnection.loPending Then
                Throw New InvalidOperationException("接続に保留中のトランザクションがあるため、コマンドにトランザクションが必要です。")
            End If
        End Sub

        Public Property CommandTimeout As Integer
            Get
                Return loCommand.CommandTimeout
            End Get
            Set(value As Integer)
                loCommand.CommandTimeout = value
            End Set
        End Property

        Friend ReadOnly Property propCommand As SqliteCommand
            Get
                Return loCommand
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            subTransactionCheck()
            Return loCommand.ExecuteNonQuery()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            loCommand.Dispose()
        End Sub

        ''' <summary>
        ''' Jet's SQL as SQLite takes it: `&` outside quotes and brackets becomes `||`, and a Text
        ''' driver source is read into a temporary table of the same file name.
        ''' </summary>
        Private Shared Function funcJetSQL(hsSQL As String, hoConnection As OleDbConnection) As String
            Dim loText As Match = Regex.Match(hsSQL, "\[Text;database=([^\]]*)\]\.\[([^\]]*)\]", RegexOptions.IgnoreCase)
            If loText.Success Then
                subTextRead(loText.Groups(1).Value, loText.Groups(2).Value, hoConnection.loSqlite)
                hsSQL = hsSQL.Replace(loText.Value, "temp.[" & loText.Groups(2).Value & "]")
            End If

            Dim loSQL As New Text.StringBuilder
            Dim lcQuote As Char = Nothing
            For Each lcChar As Char In hsSQL
                If lcQuote <> Nothing Then
                    If lcChar = lcQuote Then lcQuote = Nothing
                ElseIf lcChar = "'"c Or lcChar = """"c Then
                    lcQuote = lcChar
                ElseIf lcChar = "["c Then
                    lcQuote = "]"c
                ElseIf lcChar = "&"c Then
                    ' Jet's & treats a Null side as empty text, but SQLite's || gives NULL if
                    ' either side is NULL, so a Null field blanks the whole joined value here.
                    loSQL.Append("||")
                    Continue For
                End If
                loSQL.Append(lcChar)
            Next
            Return loSQL.ToString
        End Function

        ''' <summary>
        ''' Jet's Text driver: the first line names the columns, each row must have as many fields.
        ''' </summary>
        Private Shared Sub subTextRead(hsFolder As String, hsFile As String, hoSqlite As SqliteConnection)
            Using loParser As New FileIO.TextFieldParser(Path.Combine(hsFolder.Replace("\", "/"), hsFile), Text.Encoding.GetEncoding("Shift_JIS"))
                loParser.SetDelimiters(",")
                loParser.HasFieldsEnclosedInQuotes = True
                Dim lasNames() As String = loParser.ReadFields()
                Dim lsTable As String = "temp.[" & hsFile & "]"
                Using loCmd As New SqliteCommand("DROP TABLE IF EXISTS " & lsTable & ";CREATE TABLE " & lsTable & " ([" & String.Join("],[", lasNames) & "])", hoSqlite)
                    loCmd.ExecuteNonQuery()
                End Using
                Using loCmd As New SqliteCommand("INSERT INTO " & lsTable & " VALUES (" & String.Join(",", Array.ConvertAll(lasNames, Function(s) "?")) & ")", hoSqlite)
                    For liCol As Integer = 0 To lasNames.Length - 1
                        loCmd.Parameters.Add(New SqliteParameter())
                    Next
                    Do Until loParser.EndOfData
                        Dim lasFields() As String = loParser.ReadFields()
                        If lasFields.Length <> lasNames.Length Then
                            Throw New InvalidDataException(hsFile & " の " & loParser.LineNumber - 1 & " 行目の項目数が違います。")
                        End If
                        For liCol As Integer = 0 To lasNames.Length - 1
                            ' Every field goes in as text, while Jet's Text driver guesses each
                            ' column's type from the rows it scans.
                            loCmd.Parameters(liCol).Value = lasFields(liCol)
                        Next
                        loCmd.ExecuteNonQuery()
                    Loop
                End Using
            End Using
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Private loCommand As OleDbCommand

        Public Sub New(hoCommand As OleDbCommand)
            loCommand = hoCommand
        End Sub

        Public Sub New(hsSQL As String, hoConnection As OleDbConnection)
            loCommand = New OleDbCommand(hsSQL, hoConnection)
        End Sub

        Public Function Fill(hoTable As DataTable) As Integer
            loCommand.subTransactionCheck()
            Using loAdapter As New SqliteDataAdapter(loCommand.propCommand)
                Return loAdapter.Fill(hoTable)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Jet's StrConv(text, conversion), in the locale of the machine, as Jet does.</summary>
    <SqliteFunction(Name:="StrConv", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetStrConv
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return Global.Fensario.MoStrConv.StrConv(CStr(args(0)), CType(CInt(args(1)), VbStrConv))
        End Function
    End Class

    ''' <summary>Jet's Format(value, pattern) for dates: m is the month, n the minute.</summary>
    <SqliteFunction(Name:="Format", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetFormat
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Dim ldDate As DateTime
            If IsDBNull(args(0)) Then Return DBNull.Value
            If DateTime.TryParse(CStr(args(0)), ldDate) = False Then Return CStr(args(0))
            ' Every m becomes the month here, while Jet's Format reads an m that follows h or hh
            ' as minutes.
            Return ldDate.ToString(CStr(args(1)).Replace("m", "M").Replace("n", "m").Replace("h", "H"))
        End Function
    End Class

    ''' <summary>Jet's Now().</summary>
    <SqliteFunction(Name:="Now", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Friend Class JetNow
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            ' Gives text in this stub, where Jet's Now() gives a Date/Time value.
            Return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
        End Function
    End Class

End Namespace
