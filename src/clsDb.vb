' Holds one MySQL connection per instance, built from My.Settings, and runs SQL text over it as
' commands, as queries filling a DataTable, and as BEGIN, COMMIT and ROLLBACK statements. getConn
' must succeed before anything else runs. Transactions go beginTransaction, then execCommand or
' execQuery calls, then commitTransaction or rollbackTransaction. closeConn rolls back a
' transaction still open. Failures are logged through clsData.writeLog and returned as codes or
' message text.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Public Class clsDb
    Public conn As MySqlConnection
    ''' <summary>
    ''' Set by beginTransaction. Cleared by getConn, commitTransaction and rollbackTransaction.
    ''' closeConn reads it to decide whether to roll back.
    ''' </summary>
    Private bIsInTransaction As Boolean = False

    ''' <summary>
    ''' Returns 0 whenever conn is set and -2 when it is Nothing. The connection's actual open or
    ''' closed state is not checked.
    ''' </summary>
    Public Function getConnState() As Integer
        Try
            If conn Is Nothing Then Return -2
            If IsDBNull(conn) Then Return -2
            Return 0
        Catch ex As Exception
            Return -2
        End Try

    End Function

    Public Function getConn() As Boolean
        Dim sConn As String = "server={0};user id={1}; password={2}; database={3}; charset={4}; port={5};pooling=false"
        Dim sServer As String = My.Settings.SERVER_NAME
        Dim sUserName As String = My.Settings.USER_NAME
        Dim sPassword As String = My.Settings.PASSWORD
        Dim sDbName As String = My.Settings.DB_NAME
        Dim sPort As String = My.Settings.PORT
        Dim sResult As String
        sResult = String.Format(sConn, sServer, sUserName, sPassword, sDbName, "sjis", sPort)

        Try
            ' A second call while conn is set returns False without reconnecting, so False here
            ' can also mean already connected.
            If Me.getConnState = 0 Then
                Return False
            End If

            conn = New MySqlConnection(sResult)
            conn.Open()
            Me.bIsInTransaction = False

            If Me.getConnState = 0 Then
                Return True
            Else
                conn = Nothing
                Return False
            End If

        Catch ex As Exception
            ' Failures are logged at level 1, the most important level, then conn is cleared so
            ' getConnState reports -2.
            clsData.writeLog("コネクション取得に失敗しました。:" + ex.Message + " /StuckTrace:" + ex.StackTrace, 1)
            conn = Nothing
            Return False
        End Try

    End Function

    ''' <summary>
    ''' With no connection it returns True. Otherwise it closes the connection, sets conn to Nothing
    ''' and returns True once getConnState confirms it.
    ''' </summary>
    Public Function closeConn() As Boolean

        Try
            If Me.bIsInTransaction Then
                Me.rollbackTransaction()
            End If

            If Not (Me.getConnState = 0) Then
                Return True
            End If

            conn.Close()
            conn = Nothing

            If Not (Me.getConnState = 0) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the affected row count, or -1 on error with details in msg. When not connected it
    ''' returns 0 with a message, which a caller checking only the number cannot tell apart from
    ''' zero rows.
    ''' </summary>
    Public Function execCommand(sSql As String, Optional ByRef msg As String = "") As Integer

        Dim command As New MySqlCommand(sSql)
        Try
            If Not (Me.getConnState = 0) Then
                msg = "DBへ接続されていません。"
                Return 0
            End If

            command.Connection = conn
            Dim Val As Integer = command.ExecuteNonQuery
            command.Dispose()
            Return Val

        Catch ex As Exception
            msg = "Message:" + ex.Message + vbCrLf + "StackTrace:" + ex.StackTrace
            clsData.writeLog("SQL実行に失敗しました。 SQL=" + sSql + "  /Message:" + ex.Message + "  /StuckTrace:" + ex.StackTrace, 5)
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Fill adds rows to a table that is passed in, so a reused DT keeps its old rows. On error, DT
    ''' is replaced with an empty table.
    ''' </summary>
    Public Function execQuery(sSql As String, ByRef DT As DataTable, Optional ByRef msg As String = "") As Boolean
        Try
            If DT Is Nothing Then DT = New DataTable
            If Not (Me.getConnState = 0) Then
                msg = "DBへ接続されていません。"
                Return False
            End If
            Dim da As New MySqlDataAdapter(sSql, conn)
            If DT Is Nothing Then DT = New DataTable
            da.Fill(DT)
            da.Dispose()
            Return True
        Catch ex As Exception
            msg = ex.Message + vbCrLf + ex.StackTrace
            clsData.writeLog("SQL実行に失敗しました。 SQL=" + sSql + "  /Message:" + ex.Message + "  /StuckTrace:" + ex.StackTrace, 5)
            DT = New DataTable
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A failed query leaves an empty table, so an error reads the same as no matching rows.
    ''' </summary>
    Public Function existChk(sSql As String) As Boolean
        Dim DT As New DataTable
        Me.execQuery(sSql, DT)
        If DT Is Nothing Then Return False
        If DT.Rows.Count = 0 Then
            Return False
        End If
        Return True
    End Function

    Public Function beginTransaction() As Boolean
        Try
            If Not (Me.getConnState = 0) Then
                Return False
            End If

            ' A nested call does not send a second BEGIN, and one COMMIT or ROLLBACK ends the
            ' whole transaction.
            If Me.bIsInTransaction Then
                Return True
            End If

            If Me.execCommand("BEGIN") <> -1 Then
                Me.bIsInTransaction = True
                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function commitTransaction() As Boolean
        Try
            If Not (Me.getConnState = 0) Then
                Return False
            End If

            ' The flag is cleared before COMMIT runs, so a failed COMMIT still leaves
            ' isInTransaction False. rollbackTransaction does the same.
            Me.bIsInTransaction = False
            If Me.execCommand("COMMIT") = -1 Then
                Return False
            Else
                Return True
            End If


        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function rollbackTransaction() As Boolean
        Try
            If Not (Me.getConnState = 0) Then
                Return False
            End If
            Me.bIsInTransaction = False
            If Me.execCommand("ROLLBACK") = -1 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public ReadOnly Property isInTransaction As Boolean
        Get
            Return Me.bIsInTransaction
        End Get
    End Property


End Class
