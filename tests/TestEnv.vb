Imports System.Data.OleDb
Imports System.IO
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the database and settings files where the programs look for them under
''' Mono, the programs started as the README starts them, and a shown frmConsole on its own thread.
''' </summary>
Module TestEnv

    Public ReadOnly Root As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "..", "..", ".."))
    Public Const DbFile As String = "/usr/share/FileCreateChecker/fccDatabase.fcc"
    Public ReadOnly CleanUpExe As String = Path.Combine(Root, "002_fccOldDataCleanUp/src/bin/Debug/fccOldDataCleanUp.exe")
    Public ReadOnly WatcherExe As String = Path.Combine(Root, "003_fccWatcher/src/bin/Debug/fccWatcher.exe")
    Public ReadOnly LogServerExe As String = Path.Combine(Root, "stubs/fccLogServer/bin/Debug/fccLogServer.exe")

    Public Function SregFile(ByVal Name As String) As String
        Return "/usr/share/Software/FileCreateChecker/" & Name & ".sreg"
    End Function

    ''' <summary>A new, empty database from the shipped schema.</summary>
    Public Sub ResetDb()
        Directory.CreateDirectory(Path.GetDirectoryName(DbFile))
        If File.Exists(DbFile) Then File.Delete(DbFile)
        File.Create(DbFile).Close()
        Exec(File.ReadAllText(Path.Combine(Root, "002_fccOldDataCleanUp/db/fccDatabase.sql")))
    End Sub

    Private Function Command(ByVal cn As OleDbConnection, ByVal SQL As String, ByVal Values() As Object) As OleDbCommand
        Dim cmd As New OleDbCommand(SQL, cn)
        For Each Value As Object In Values
            cmd.Parameters.AddWithValue("?", Value)
        Next
        Return cmd
    End Function

    Public Function Exec(ByVal SQL As String, ByVal ParamArray Values() As Object) As Integer
        Using cn As New OleDbConnection("Data Source=" & DbFile)
            cn.Open()
            Return Command(cn, SQL, Values).ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>The first column of every row, as text.</summary>
    Public Function Column(ByVal SQL As String, ByVal ParamArray Values() As Object) As List(Of String)
        Dim Result As New List(Of String)
        Using cn As New OleDbConnection("Data Source=" & DbFile)
            cn.Open()
            Using dr As OleDbDataReader = Command(cn, SQL, Values).ExecuteReader()
                Do While dr.Read()
                    Result.Add(If(dr.IsDBNull(0), "", Convert.ToString(dr.GetString(0))))
                Loop
            End Using
        End Using
        Return Result
    End Function

    Public Function Count(ByVal Where As String, ByVal ParamArray Values() As Object) As Integer
        Using cn As New OleDbConnection("Data Source=" & DbFile)
            cn.Open()
            Return CInt(Command(cn, "SELECT COUNT(*) FROM AccessInfo WHERE " & Where, Values).ExecuteScalar())
        End Using
    End Function

    ''' <summary>One AccessInfo row; the file's dates are the operation date unless given.</summary>
    Public Sub AddRow(ByVal Kind As String, ByVal FileName As String, ByVal Size As Integer, ByVal User As String, ByVal Machine As String,
                      ByVal OpDate As Date, Optional ByVal FileDate As Date = Nothing, Optional ByVal SR1 As String = "")
        If FileDate = Nothing Then FileDate = OpDate
        Exec("INSERT INTO AccessInfo (Kind, CreateDate, UpdateDate, DeleteDate, DriveName, VolLabel, FileSystem, SerialNo, FileName, FileSize, " &
             "UserName, MachineName, IR, DR, BR, SR1, SR2, OparationDate) VALUES (?, ?, ?, ?, '/', '', 'ext4', '', ?, ?, ?, ?, 0, ?, 0, ?, '', ?)",
             Kind, FileDate, FileDate, FileDate, FileName, Size, User, Machine, OpDate, SR1, OpDate)
    End Sub

    ''' <summary>Writes a settings file anew, "Key=Value" a line.</summary>
    Public Sub WriteSreg(ByVal Name As String, ByVal ParamArray KeyValues() As String)
        Directory.CreateDirectory(Path.GetDirectoryName(SregFile(Name)))
        File.WriteAllText(SregFile(Name), "[REG]" & vbLf & String.Join(vbLf, KeyValues) & vbLf)
    End Sub

    Public Sub SetSreg(ByVal Name As String, ByVal Key As String, ByVal Value As String)
        Dim Lines As List(Of String) = File.ReadAllLines(SregFile(Name)).Where(Function(l) Not l.StartsWith(Key & "=")).ToList()
        Lines.Add(Key & "=" & Value)
        File.WriteAllLines(SregFile(Name), Lines)
    End Sub

    Public Function ReadSreg(ByVal Name As String, ByVal Key As String) As String
        For Each Line As String In File.ReadAllLines(SregFile(Name))
            If Line.StartsWith(Key & "=") Then Return Line.Substring(Key.Length + 1)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Starts a program with mono, as the README does (MONO_IOMAP and the INI stand-in come from the
    ''' test run's environment); FakeTime is a faketime time specification.
    ''' </summary>
    Public Function Start(ByVal Exe As String, Optional ByVal FakeTime As String = Nothing) As Process
        Dim psi As New ProcessStartInfo With {.UseShellExecute = False, .RedirectStandardOutput = True}
        If FakeTime Is Nothing Then
            psi.FileName = "mono"
            psi.Arguments = """" & Exe & """"
        Else
            psi.FileName = "faketime"
            psi.Arguments = "-f """ & FakeTime & """ mono """ & Exe & """"
        End If
        Dim p As Process = Process.Start(psi)
        p.BeginOutputReadLine()
        Return p
    End Function

    ''' <summary>Ends a program and what it started (faketime runs mono as its child).</summary>
    Public Sub StopProcess(ByVal p As Process)
        If Not p.HasExited Then
            Process.Start("pkill", "-KILL -P " & p.Id).WaitForExit()
            Try
                p.Kill()
            Catch ex As InvalidOperationException
                ' 子が終わり、すでに終了している
            End Try
        End If
        p.WaitForExit(10000)
    End Sub

    Public Function WaitFor(ByVal Condition As Func(Of Boolean), ByVal Seconds As Integer) As Boolean
        Dim Limit As Date = Date.UtcNow.AddSeconds(Seconds)
        Do
            If Condition() Then Return True
            Threading.Thread.Sleep(200)
        Loop While Date.UtcNow < Limit
        Return Condition()
    End Function

    ''' <summary>Runs a test on its own thread with a shown frmConsole, as the program starts it.</summary>
    Public Sub WithConsole(ByVal Test As Action(Of fccConsole.frmConsole))
        Dim Failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Dim t As New Threading.Thread(
            Sub()
                Try
                    Using f As New fccConsole.frmConsole
                        f.Show()
                        Application.DoEvents()
                        Test(f)
                        f.Close()
                    End Using
                Catch ex As Exception
                    Failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                End Try
            End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        If Failure IsNot Nothing Then Failure.Throw()
    End Sub

    ''' <summary>
    ''' Each time a form whose type name holds TypeName opens (a message box, a dialog), up to Times
    ''' forms, runs Act on it. Returns the list of forms met, so a test can see how many were shown.
    ''' </summary>
    Public Function WhenShown(ByVal TypeName As String, ByVal Act As Action(Of Form), Optional ByVal Times As Integer = 1) As List(Of Form)
        Dim Met As New List(Of Form)
        Dim Poll As New Timer With {.Interval = 200}
        AddHandler Poll.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If f.GetType().FullName.Contains(TypeName) AndAlso f.Visible AndAlso Not Met.Contains(f) Then
                        Met.Add(f)
                        If Met.Count = Times Then Poll.Stop()
                        Act(f)
                        Exit For
                    End If
                Next
            End Sub
        Poll.Start()
        Return Met
    End Function

    ''' <summary>
    ''' Answers the message boxes that come next, in turn, with the buttons whose text (without
    ''' "&amp;") is given, adding each box's text fields to Texts.
    ''' </summary>
    Public Function AnswerMessageBox(ByVal Texts As List(Of String), ByVal ParamArray Answers() As String) As List(Of Form)
        Dim Met As List(Of Form) = Nothing
        Met = WhenShown("MessageBox",
            Sub(f)
                Dim Answer As String = Answers(Met.Count - 1)
                For Each Field As Reflection.FieldInfo In f.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    If Field.FieldType Is GetType(String) Then Texts.Add(CStr(Field.GetValue(f)))
                Next
                For Each c As Control In f.Controls
                    If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = Answer Then
                        CType(c, Button).PerformClick()
                        Exit Sub
                    End If
                Next
                f.Close()
            End Sub, Answers.Length)
        Return Met
    End Function

    ''' <summary>The text of a list box's items.</summary>
    Public Function Lines(ByVal Box As ListBox) As List(Of String)
        Return Box.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToList()
    End Function

    ''' <summary>The record header lines (the first of each four) of a list box.</summary>
    Public Function Headers(ByVal Box As ListBox) As List(Of String)
        Return Lines(Box).Where(Function(l, i) i Mod 4 = 0).ToList()
    End Function

End Module
