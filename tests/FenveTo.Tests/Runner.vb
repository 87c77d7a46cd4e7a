' The test runner: runs each public Sub of the classes named *Tests on this UI thread, each on a
' fresh copy of the shipped data file, and ends with the line "N passed, N failed".
' "--child Class.Sub" runs one test in a process of its own, for the jobs that end in End.
Imports System.Reflection

Public Module Runner
    Public ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly DbFile As String = Path.Combine(Dir, "data", "mainshahn.tornetra")

    <STAThread>
    Public Sub Main(ByVal args() As String)
        Dim watcher As New Timer With {.Interval = 150}
        AddHandler watcher.Tick, AddressOf Dialogs.Answer
        watcher.Start()
        If args.Length = 2 AndAlso args(0) = "--child" Then
            Environment.Exit(If(RunOne(FindTests(args(1), BindingFlags.Public Or BindingFlags.NonPublic).First), 0, 1))
        End If
        Dim passed, failed As Integer
        For Each test In FindTests(If(args.Length > 0, args(0), ""))
            If RunOne(test) Then passed += 1 Else failed += 1
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Environment.Exit(If(failed = 0, 0, 1))
    End Sub

    ' A test that only a child process runs is a Friend Sub.
    Private Function FindTests(ByVal filter As String, Optional ByVal access As BindingFlags = BindingFlags.Public) As List(Of MethodInfo)
        Return (From t In Assembly.GetExecutingAssembly.GetTypes
                Where t.Name.EndsWith("Tests") AndAlso t.IsClass
                From m In t.GetMethods(access Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                Where m.GetParameters.Length = 0 AndAlso (t.Name & "." & m.Name).Contains(filter)
                Order By t.Name, m.MetadataToken
                Select m).ToList
    End Function

    Private Function RunOne(ByVal test As MethodInfo) As Boolean
        Dim name As String = test.DeclaringType.Name & "." & test.Name
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(DbFile))
            File.Copy(Path.Combine(Dir, "shipped", "mainshahn.tornetra"), DbFile, True)
            Dialogs.Reset()
            test.Invoke(Activator.CreateInstance(test.DeclaringType), Nothing)
            Console.WriteLine("PASS " & name)
            Return True
        Catch ex As Exception
            Dim inner As Exception = If(ex.InnerException, ex)
            Console.WriteLine("FAIL " & name & ": " & inner.Message & vbLf & inner.StackTrace)
            Return False
        Finally
            CloseAll()
            StopModems()
        End Try
    End Function

    ' Disposes every form the test opened and forgets the default instances. Their closing and
    ' disposed handlers are taken off first: frmMain's and frmSetup's run End. Their timers are
    ' disposed too, as frmChargeS never disposes the container that holds its Timer1.
    Private Sub CloseAll()
        Dim forms As Object = GetType(FenveTo.CData).Assembly.GetType("FenveTo.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
        For Each f As FieldInfo In forms.GetType.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            Dim form As Form = TryCast(f.GetValue(forms), Form)
            If form IsNot Nothing Then
                Dim events As ComponentModel.EventHandlerList = GetType(ComponentModel.Component).GetProperty("Events", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form)
                For Each key As String In {"ClosedEvent", "ClosingEvent", "FormClosingEvent", "FormClosedEvent", "EventDisposed"}
                    Dim k As Object = If(GetType(Form).GetField(key, BindingFlags.Static Or BindingFlags.NonPublic), GetType(ComponentModel.Component).GetField(key, BindingFlags.Static Or BindingFlags.NonPublic)).GetValue(Nothing)
                    If events(k) IsNot Nothing Then events.RemoveHandler(k, events(k))
                Next
                For Each t As FieldInfo In form.GetType.GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Where(Function(x) x.FieldType Is GetType(Timer))
                    CType(t.GetValue(form), Timer)?.Dispose()
                Next
                form.Dispose()
                f.SetValue(forms, Nothing)
            End If
        Next
        Pump(100)
    End Sub

    ' Runs one Friend test in a process of its own and gives back what it printed.
    Public Function RunChild(ByVal test As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", "--debug FenveTo.Tests.exe --child " & test) With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Dir})
        Dim output As String = p.StandardOutput.ReadToEnd
        Check(p.WaitForExit(120000), test & " ends")
        Return output
    End Function

    ' The program's default form instances, as its own code uses them.
    Friend Function Forms() As Global.FenveTo.My.MyProject.MyForms
        Return Global.FenveTo.My.MyProject.Forms
    End Function

    ' Logs in through LoginForm1 as a user would; frmDemo, shown in the trial, is closed.
    Public Sub LogIn(Optional ByVal user As String = "admin", Optional ByVal password As String = "1234")
        Handlers("frmDemo") = Sub(f) f.Close()
        Dim login = Forms.LoginForm1
        login.Show()
        Pump(200)
        login.LstNames.Text = user
        login.PasswordTextBox.Text = password
        login.OK.PerformClick()
        Pump(500)
    End Sub

    ' The carrier passwords of epasst eid 2..4, as frmSetup stores them; by default the modem
    ' stand-ins' PINs.
    Public Sub SetCarrierPasswords(Optional ByVal m As String = "1234", Optional ByVal v As String = "5678", Optional ByVal e As String = "4321")
        Exec("update epasst set epass = ? where eid = 2", Encode7Bit(m))
        Exec("update epasst set epass = ? where eid = 3", Encode7Bit(v))
        Exec("update epasst set epass = ? where eid = 4", Encode7Bit(e))
    End Sub

    ' Lets the forms run for a while: their paint, timers and modal dialogs.
    Public Sub Pump(ByVal ms As Integer)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < until
    End Sub

    ' Double-clicks the row of a grid that shows this number, as a user does: the pointer goes to
    ' its first cell and the grid gets the DoubleClick a mouse raises, which it hit-tests into its
    ' cell events (under Mono CellDoubleClick, never CellContentDoubleClick).
    Public Sub DoubleClickRow(ByVal grid As DataGridView, ByVal tel As String)
        Dim row As Integer = Enumerable.Range(0, grid.RowCount).First(Function(i) CStr(grid(0, i).Value) = tel)
        Dim cell As Drawing.Rectangle = grid.GetCellDisplayRectangle(0, row, False)
        Cursor.Position = grid.PointToScreen(New Drawing.Point(cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2))
        GetType(DataGridView).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {EventArgs.Empty})
    End Sub

    Public Sub Check(ByVal condition As Boolean, ByVal what As String)
        If Not condition Then Throw New Exception("expected: " & what)
    End Sub

    ' Reads the test's copy of the data file.
    Public Function Query(ByVal sql As String) As DataTable
        Return New CData(DbFile).QueryDatabase(sql)
    End Function

    Public Sub Exec(ByVal sql As String, ByVal ParamArray values() As Object)
        Call New CData(DbFile).DatabaseCommand(sql, values)
    End Sub
End Module
