' Runs SQL against the Jet OLE DB database file dat\qzmac.dat under the startup folder, building a
' new connection per call through GetConn. execute closes its connection in a Finally, while GetDr
' leaves it open for the returned reader.
Imports System.Data.OleDb

Public Class AccDB
    Private Function GetConn(ByVal dbUrl As String) As OleDbConnection
        Dim conStr As String
        conStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbUrl & ";Persist Security Info=true"
        Dim cn As OleDbConnection
        cn = New OleDbConnection(conStr)
        Return cn
    End Function

    Public Sub execute(ByVal sql As String)
        Dim cn As OleDbConnection
        Dim cm As OleDbCommand
        cn = GetConn(Application.StartupPath & "\dat\qzmac.dat")
        cm = New OleDbCommand(sql, cn)
        ' Open happens before the Try, so if opening throws, the Finally never runs; no connection
        ' is open then, so nothing is left to close.
        cn.Open()
        Try
            cm.ExecuteNonQuery()
        Finally
            cn.Close()
        End Try
        cm = Nothing
        cn = Nothing
    End Sub

    ''' <summary>
    ''' The connection stays open after return because the reader reads through it; closing the
    ''' reader closes it.
    ''' </summary>
    Public Function GetDr(ByVal sql As String) As OleDbDataReader
        Dim cn As OleDbConnection
        cn = GetConn(Application.StartupPath & "\dat\qzmac.dat")
        Dim cm As OleDbCommand
        cm = New OleDbCommand(sql, cn)
        Dim dr As OleDbDataReader
        cn.Open()
        dr = cm.ExecuteReader(CommandBehavior.CloseConnection)
        Return dr

    End Function

End Class
