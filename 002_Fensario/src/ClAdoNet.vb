''' <summary>
''' Runs a SQL string against the goConnect connection inside goTrans and reads the result row by
''' row through a cursor index over a DataTable. Set propSQL first; funcQuery then fills the table
''' and resets the cursor, after which the default property and propFieldNo read the current row and
''' funcNext moves forward. funcSQL passes the same string to funcAdoExecSQL and leaves the table
''' untouched.
''' </summary>
Friend Class ClAdoNet
    Private lsSQL As String
    Private loDT As New DataTable
    Private liIndex As Integer
    Public WriteOnly Property propSQL As String
        Set(value As String)
            lsSQL = value
        End Set
    End Property
    Public Function funcQuery(Optional hiTimeOut As Integer = -1) As Boolean
        Dim lbRet As Boolean = False
        Try
            ' Rewind the cursor so reads after a new query start at the first row.
            liIndex = 0
            If Not IsNothing(loDT) Then
                loDT.Dispose()
                loDT = Nothing
                loDT = New DataTable
            End If
            Dim loCommand As New Data.OleDb.OleDbCommand(lsSQL, goConnect)
            loCommand.Transaction = goTrans
            ' The -1 default keeps the command's own timeout; zero or more overrides it.
            If hiTimeOut > -1 Then loCommand.CommandTimeout = hiTimeOut
            Dim loAdp As New Data.OleDb.OleDbDataAdapter(loCommand)
            loAdp.Fill(loDT)
            loAdp.Dispose()
            loCommand.Dispose()
            lbRet = True
        Catch ex As Exception
        End Try
        ' Any error is swallowed and shows only as False, leaving an empty table.
        Return lbRet
    End Function
    Public ReadOnly Property propDBCount As Integer
        Get
            Dim liRet As Integer = 0
            Try
                liRet = loDT.Rows.Count
            Catch ex As Exception
            End Try
            Return liRet
        End Get
    End Property
    Public Function funcNext() As Boolean
        Dim lbRet As Boolean = False
        Try
            ' Returns False after advancing and True at the end. With 3 rows the index goes 0, 1,
            ' 2, and the call at 2 returns True without moving, so read the current row before
            ' calling this.
            If liIndex < loDT.Rows.Count - 1 Then
                liIndex += 1
            Else
                lbRet = True
            End If
        Catch ex As Exception
            lbRet = True
        End Try
        Return lbRet
    End Function
    Default Public Property ffldItem(hsName As String) As Object
        Get
            ' Throws when the table is empty or the column name is unknown.
            Return loDT.Rows(liIndex).Item(hsName)
        End Get
        Set(value As Object)
            loDT.Rows(liIndex).Item(hsName) = value
        End Set
    End Property
    Public ReadOnly Property propFieldMax As Integer
        Get
            Return loDT.Columns.Count
        End Get
    End Property
    Public ReadOnly Property propFieldName(hlField As Integer) As Object
        Get
            ' Yields the DataColumn object, not its name string.
            Return loDT.Columns.Item(hlField)
        End Get
    End Property
    Public ReadOnly Property propFieldNo(hlField As Integer) As Object
        Get
            Return loDT.Rows(liIndex).Item(hlField)
        End Get
    End Property
    Public Function funcSQL() As Boolean
        Return funcAdoExecSQL(lsSQL)
    End Function
    Private Sub Class_Initialize()
        liIndex = 0
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize()
    End Sub
    Private Sub Class_Terminate()
        If loDT IsNot Nothing Then
            loDT = Nothing
        End If
    End Sub
End Class
