' Runs OleDb work through one shared connection and one shared transaction held in module fields.
' Callers set gsConnect, call funcAdoConnect and, if needed, funcAdoBeginTrans. They then run
' statements with funcAdoExecSQL and finish with funcAdoCommitTrans or funcAdoRollbackTrans, while
' funcAdoRecodeSet returns a data adapter on the same connection. Each routine clears Err first
' and reports success as a Boolean instead of raising, and funcAdoStatus, funcAdoErrMsg and
' funcAdoError read the current Err object.
Imports System.Data.OleDb

Module MoAdoNet
    Public goConnect As New OleDbConnection                                     'ADO用DBコネクト情報
    Public gsConnect As String
    Public goTrans As OleDbTransaction                                          'ADO用トランザクション
    Sub subAdoErrClear()
        On Error GoTo Exit_Proc

        Err.Clear()

EXit_Proc:
        On Error GoTo 0
    End Sub

    Function funcAdoErrMsg() As String
        funcAdoErrMsg = ""
        On Error GoTo EXit_Proc
        If Err.Number <> 0 Then
            funcAdoErrMsg = Err.Description
        End If
EXit_Proc:
        On Error GoTo 0
    End Function

    Function funcAdoStatus() As Integer
        funcAdoStatus = 0
        On Error GoTo EXit_Proc
        If Err.Number <> 0 Then
            funcAdoStatus = Err.Number
        End If
EXit_Proc:
        On Error GoTo 0
    End Function

    Function funcAdoError() As Boolean
        On Error GoTo Exit_Proc
        ' True when Err holds a nonzero number, meaning an error has occurred since the last
        ' subAdoErrClear.
        funcAdoError = funcAdoStatus() <> 0
Exit_Proc:
        On Error GoTo 0
    End Function

    Function funcAdoExecSQL(hsSQL As String) As Boolean
        On Error GoTo Exit_Proc

        Call subAdoErrClear()
        ' Lets the window process pending messages before the command blocks the thread.
        Call Application.DoEvents()
        Dim loCMD As New OleDbCommand(hsSQL, goConnect)
        ' Ties the command to the transaction from funcAdoBeginTrans, which stays Nothing until
        ' that has run.
        loCMD.Transaction = goTrans
        loCMD.ExecuteNonQuery()
        ' If ExecuteNonQuery throws, control jumps to Exit_Proc before this line, so the function
        ' returns its default False.
        funcAdoExecSQL = Not (funcAdoError())
Exit_Proc:
        On Error GoTo 0
    End Function

    Function funcAdoConnect() As Boolean

        On Error GoTo Exit_Proc
        goConnect = Nothing
        ' A new connection object is built on each call and takes whatever gsConnect holds at that
        ' moment.
        goConnect = New OleDbConnection
        Call subAdoErrClear()

        goConnect.ConnectionString = gsConnect
        goConnect.Open()
        funcAdoConnect = Not (funcAdoError())
Exit_Proc:
        On Error GoTo 0
    End Function

    Function funcAdoBeginTrans() As Boolean
        On Error GoTo Exit_Proc
        Call subAdoErrClear()
        ' Needs goConnect already opened by a successful funcAdoConnect.
        goTrans = goConnect.BeginTransaction()
        funcAdoBeginTrans = Not (funcAdoError())
Exit_Proc:
        On Error GoTo 0
    End Function

    Function funcAdoCommitTrans() As Boolean
        On Error GoTo Exit_Proc
        Call subAdoErrClear()

        goTrans.Commit()
        funcAdoCommitTrans = Not (funcAdoError())
Exit_Proc:
        On Error GoTo 0
    End Function

    Function funcAdoRollbackTrans() As Boolean
        On Error GoTo Exit_Proc
        Call subAdoErrClear()

        goTrans.Rollback()
        funcAdoRollbackTrans = Not (funcAdoError())
Exit_Proc:
        On Error GoTo 0
    End Function

    Function funcAdoRecodeSet(ByRef hoAdoRst As Object, ByRef hsSQL As String) As Boolean
        On Error GoTo Exit_Proc
        Call subAdoErrClear()
        hoAdoRst = Nothing
        ' Only builds the adapter with hsSQL as its select text; no query runs until the caller
        ' fills from it.
        hoAdoRst = New OleDbDataAdapter(hsSQL, goConnect)
        funcAdoRecodeSet = Not (funcAdoError())
Exit_Proc:
        On Error GoTo 0
    End Function

End Module
