Imports System.Reflection
Imports System.Runtime.CompilerServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test runs in a run of the program of its own (a child process started from this folder),
''' so that Application.StartupPath, the default form instances and the globals are the
''' program's own, and a test that ends the program ends only its own run. Message boxes are
''' answered from the test: with the next answer queued by Answer, else OK.
''' </summary>
Public Module Harness
    Friend InProgramRun As Boolean
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As New Queue(Of DialogResult)

    Friend ReadOnly Property Forms As Global.TVETSurveyTool.My.MyProject.MyForms
        Get
            Return Global.TVETSurveyTool.My.MyProject.Forms
        End Get
    End Property

    Public Sub InProgram(ByVal test As Action, <CallerMemberName> Optional ByVal name As String = "")
        If InProgramRun Then
            If IO.Directory.Exists(DatabasePath) Then IO.Directory.Delete(DatabasePath, True)
            Dim boxes As New Timer With {.Interval = 20}
            AddHandler boxes.Tick, AddressOf AnswerMessageBoxes
            boxes.Start()
            test()
            boxes.Stop()
            Return
        End If
        Dim testClass As Type = GetType(Harness).Assembly.GetTypes().Single(Function(t) t.GetMethod(name) IsNot Nothing AndAlso t.GetMethod(name).GetCustomAttributes(GetType(FactAttribute), False).Any())
        Dim exe As String = New Uri(GetType(Harness).Assembly.CodeBase).LocalPath
        Dim info As New ProcessStartInfo("mono", """" & exe & """ " & testClass.FullName & "." & name) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True,
            .WorkingDirectory = IO.Path.GetDirectoryName(exe)}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using run As Process = Process.Start(info)
            Dim output = run.StandardOutput.ReadToEndAsync()
            Dim errors = run.StandardError.ReadToEndAsync()
            If Not run.WaitForExit(120000) Then
                run.Kill()
                Assert.True(False, "The program's run did not end: " & output.Result)
            End If
            Assert.True(run.ExitCode = 0, errors.Result & output.Result)
        End Using
    End Sub

    Public Sub Answer(ByVal ParamArray results() As DialogResult)
        For Each result As DialogResult In results
            answers.Enqueue(result)
        Next
    End Sub

    Private Sub AnswerMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
            box.DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.OK)
        Next
    End Sub

    ''' <summary>The open instance of a form, or Nothing: unlike Forms.X, this makes none.</summary>
    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().SingleOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' A survey database made as frmDatabase makes it, holding one college as frmAddCollege
    ''' writes it.
    ''' </summary>
    Public Function SurveyDatabase(ByVal name As String, ByVal collegeEMIS As Integer, ByVal collegeName As String) As String
        IO.Directory.CreateDirectory(DatabasePath)
        Dim path As String = DatabasePath & "\" & name & ".mdb"
        IO.File.Create(path).Dispose()
        CurrentDatabase = path
        For Each statement As String In IO.File.ReadAllText(Application.StartupPath & "\Schema.sql").Split(";"c)
            If statement.Trim() <> "" Then ExecuteNonResultQuery(statement)
        Next
        ExecuteNonResultQuery("insert into tbl_GeneralCollegeInformation(CollegeEmisNumber, Collegename)VALUES(?, ?)", collegeEMIS, collegeName)
        ExecuteNonResultQuery("insert into lst_colleges(CollegeEmisNumber, Collegename)VALUES(?, ?)", collegeEMIS, collegeName)
        CurrentDatabase = ""
        Return path
    End Function

    ''' <summary>
    ''' A database with a college and one site, Main Campus (number 7, GP), chosen as the site list
    ''' chooses it before Enter Data for a Site.
    ''' </summary>
    Public Sub ChosenSite()
        CurrentDatabase = SurveyDatabase("Survey", 100, "Test College")
        ExecuteNonResultQuery("insert into tbl_GeneralCollegeInformation (COllegename, CollegeEmisNumber, CampusName, Province, campusnumber, surveyyear, ProvinceCD) values (?, ?, ?, ?, ?, ?, ?)", "Test College", 100, "Main Campus", "GP", 7, gYear, 7)
        gCollegeEMIS = 100
        gCollegeName = "Test College"
        gCampusEMIS = 7
        gCampusName = "Main Campus"
    End Sub
End Module
