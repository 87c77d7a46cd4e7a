' CData: the program's data class over the one data file, data\mainshahn.tornetra.
' Stand-in note: the Access (Jet) engine this class was written for can't be had on this machine,
' so SQLite through Mono.Data.Sqlite stands in for it. The forms send Access SQL as they always did;
' this class makes it run: #date# literals read as Access reads them, LIKE with * and ?, val(...),
' and paths written with backslashes. Columns declared DATETIME come back as System.DateTime.
Imports Mono.Data.Sqlite
Imports System.Text
Imports System.Globalization

Public Class CData

    Private ConnString As String
    Private Shared ValRegistered As Boolean

    Public Sub New(ByVal DbPath As String)
        If Not ValRegistered Then SqliteFunction.RegisterFunction(GetType(ValFunction))
        ValRegistered = True
        DbPath = DbPath.Replace("\", IO.Path.DirectorySeparatorChar)
        ConnString = "Data Source=" & DbPath & ";Version=3;FailIfMissing=True"
    End Sub

    Public Function QueryDatabase(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim table As New DataTable
        Using conn As New SqliteConnection(ConnString)
            conn.Open()
            Using cmd As SqliteCommand = MakeCommand(conn, sql, values)
                Using adapter As New SqliteDataAdapter(cmd)
                    adapter.Fill(table)
                End Using
            End Using
        End Using
        Return table
    End Function

    Public Function DatabaseCommand(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Using conn As New SqliteConnection(ConnString)
            conn.Open()
            Using cmd As SqliteCommand = MakeCommand(conn, sql, values)
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    ' New SQL passes its values here as parameters (one ? each, in order).
    Private Function MakeCommand(ByVal conn As SqliteConnection, ByVal sql As String, ByVal values() As Object) As SqliteCommand
        Dim cmd As New SqliteCommand(ToSqlite(sql), conn)
        For Each v As Object In values
            If TypeOf v Is Date Then v = DateText(CDate(v))
            cmd.Parameters.Add(New SqliteParameter With {.Value = v})
        Next
        Return cmd
    End Function

    ' Rewrites the Jet dialect outside the quoted strings, and the wildcards of a quoted LIKE pattern.
    Private Function ToSqlite(ByVal sql As String) As String
        Dim result As New StringBuilder
        Dim i As Integer = 0
        Do While i < sql.Length
            Dim c As Char = sql(i)
            If c = "'"c Then
                Dim j As Integer = i + 1
                Do While j < sql.Length
                    If sql(j) = "'"c Then
                        If j + 1 < sql.Length AndAlso sql(j + 1) = "'"c Then j += 1 Else Exit Do
                    End If
                    j += 1
                Loop
                Dim literal As String = sql.Substring(i, Math.Min(j, sql.Length - 1) - i + 1)
                If result.ToString.TrimEnd.ToUpper.EndsWith(" LIKE") Then
                    literal = literal.Replace("*", "%").Replace("?", "_")
                End If
                result.Append(literal)
                i = j + 1
            ElseIf c = "#"c AndAlso sql.IndexOf("#"c, i + 1) > i Then
                Dim j As Integer = sql.IndexOf("#"c, i + 1)
                result.Append("'" & DateText(ParseDate(sql.Substring(i + 1, j - i - 1))) & "'")
                i = j + 1
            Else
                result.Append(c)
                i += 1
            End If
        Loop
        Return result.ToString
    End Function

    ' As Access does: month first (or ISO yyyy-MM-dd) whatever the culture; text that is no date
    ' that way, such as 17/12/2026, is read in the current culture.
    Private Function ParseDate(ByVal text As String) As Date
        Dim d As Date
        text = text.Trim
        If Date.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        Return Date.Parse(text, CultureInfo.CurrentCulture)
    End Function

    ' One stored form for every date, so that edate = #d# matches what was written.
    Private Function DateText(ByVal d As Date) As String
        If d.TimeOfDay = TimeSpan.Zero Then Return d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    ' Access's val(): the number at the start of the text, 0 when there is none.
    <SqliteFunction(Name:="val", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Private Class ValFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return 0
            Return Val(CStr(args(0)))
        End Function
    End Class

End Class
