' Stand-in for DataAccess, the accounting system's library that reaches its SQL Server database.
' It runs the program's SQL on a SQLite file (the connection string's database) through
' Mono.Data.Sqlite, after turning the few SQL Server forms that the program uses into SQLite's.

Namespace DataAccess

    Public Class DataOperation
        Private ReadOnly sKetNoi As String

        Public Sub New(ByVal sConnectionString As String)
            Dim sDatabase As String = ""
            For Each sPhan As String In sConnectionString.Split(";"c)
                Dim i As Integer = sPhan.IndexOf("="c)
                If i > 0 AndAlso sPhan.Substring(0, i).Trim.ToLower = "database" Then sDatabase = sPhan.Substring(i + 1).Trim
            Next
            sKetNoi = "Data Source=" & sDatabase
        End Sub

        ' Inside a TransactionScope every call runs on one connection, opened at the first call and
        ' enlisted in the transaction, so that what the calls write is committed or rolled back as one.
        Private cnGiaoDich As SqliteConnection

        Private Function KetNoiGiaoDich() As SqliteConnection
            Dim tx As Transactions.Transaction = Transactions.Transaction.Current
            If tx Is Nothing Then Return Nothing
            If cnGiaoDich Is Nothing Then
                cnGiaoDich = New SqliteConnection(sKetNoi)
                cnGiaoDich.Open()
                AddHandler tx.TransactionCompleted, Sub()
                                                        cnGiaoDich.Dispose()
                                                        cnGiaoDich = Nothing
                                                    End Sub
            End If
            Return cnGiaoDich
        End Function

        Public Function Table(ByVal sSQL As String) As DataTable
            Dim dt As New DataTable
            Using cn As New SqliteConnection(sKetNoi), da As New SqliteDataAdapter(ChuyenSQL(sSQL), If(KetNoiGiaoDich(), cn))
                da.Fill(dt)
            End Using
            Return dt
        End Function

        Public Function Row(ByVal sSQL As String) As DataRow
            Dim dt As DataTable = Table(sSQL)
            If dt.Rows.Count = 0 Then Return Nothing
            Return dt.Rows(0)
        End Function

        Public Sub Excecute(ByVal sSQL As String)
            Using cn As New SqliteConnection(sKetNoi), cmd As New SqliteCommand(ChuyenSQL(sSQL), If(KetNoiGiaoDich(), cn))
                If cmd.Connection Is cn Then cn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        ' Writes the rows added to dt into the table that sSelect reads. The command builder leaves
        ' an autoincrement column out of its INSERT, so the database numbers it.
        Public Sub UpdateTable(ByVal dt As DataTable, ByVal sSelect As String)
            Using cn As New SqliteConnection(sKetNoi), da As New SqliteDataAdapter(ChuyenSQL(sSelect), If(KetNoiGiaoDich(), cn)), cb As New SqliteCommandBuilder(da)
                da.Update(dt)
            End Using
        End Sub

        ' "(Select Top n …)" becomes "(Select … limit n)", the + after Cast(… as varchar(n))
        ' becomes ||, N'…' becomes '…', and a date literal 'MM/dd/yyyy' becomes
        ' 'yyyy-MM-dd 00:00:00', the form in which Mono.Data.Sqlite stores a date.
        Private Shared Function ChuyenSQL(ByVal sSQL As String) As String
            sSQL = Regex.Replace(sSQL, "\(\s*Select\s+Top\s+(\d+)\s+([^()]*)\)", "(Select $2 limit $1)", RegexOptions.IgnoreCase)
            sSQL = Regex.Replace(sSQL, "(Cast\(\w+ as varchar\(\d+\)\))\s*\+", "$1 ||", RegexOptions.IgnoreCase)
            sSQL = Regex.Replace(sSQL, "(?<=[\s=(,])N'", "'")
            Return Regex.Replace(sSQL, "'(\d{1,2})/(\d{1,2})/(\d{4})'", Function(m) "'" & m.Groups(3).Value & "-" & m.Groups(1).Value.PadLeft(2, "0"c) & "-" & m.Groups(2).Value.PadLeft(2, "0"c) & " 00:00:00'")
        End Function
    End Class
End Namespace
