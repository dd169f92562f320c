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
    Private ReadOnly inputs As New Queue(Of String)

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

    ''' <summary>Queues what the user types into the next input box (InputBox) before OK.</summary>
    Public Sub AnswerInput(ByVal ParamArray texts() As String)
        For Each text As String In texts
            inputs.Enqueue(text)
        Next
    End Sub

    Private Sub AnswerMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType() Is GetType(Form) AndAlso f.Modal AndAlso f.Controls.OfType(Of TextBox)().Any()).ToList()
            box.Controls.OfType(Of TextBox)().Single().Text = If(inputs.Count > 0, inputs.Dequeue(), "")
            box.DialogResult = DialogResult.OK
        Next
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
            box.DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.OK)
        Next
    End Sub

    ''' <summary>The open instance of a form, or Nothing: unlike Forms.X, this makes none.</summary>
    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().SingleOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>The control of this name on the page on the screen.</summary>
    Public Function Part(Of T As Control)(ByVal name As String) As T
        Return CType(OpenForm(Of Form)().Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>A printed page, read from its PNG file beside the program.</summary>
    Public Function Printed(ByVal page As String) As Bitmap
        Return New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(Application.StartupPath & "\Print\" & page & ".png")))
    End Function

    ''' <summary>The rows of pixels in which two prints of one page differ.</summary>
    Public Function ChangedRows(ByVal first As Bitmap, ByVal second As Bitmap) As List(Of Integer)
        Return Enumerable.Range(0, first.Height).Where(Function(y) Enumerable.Range(0, first.Width).Any(Function(x) first.GetPixel(x, y) <> second.GetPixel(x, y))).ToList()
    End Function

    ''' <summary>
    ''' Acts on the form of type T once it is shown: on a dialog, while ShowDialog holds the test
    ''' until the dialog closes.
    ''' </summary>
    Public Sub WhenShown(Of T As Form)(ByVal act As Action(Of T))
        Dim wait As New Timer With {.Interval = 20}
        AddHandler wait.Tick,
            Sub()
                If OpenForm(Of T)() Is Nothing Then Return
                wait.Stop()
                act(OpenForm(Of T)())
            End Sub
        wait.Start()
    End Sub

    ''' <summary>
    ''' A survey database made as frmDatabase makes it, holding one college as frmAddCollege
    ''' writes it.
    ''' </summary>
    Public Function SurveyDatabase(ByVal name As String, ByVal collegeEMIS As Integer, ByVal collegeName As String) As String
        IO.Directory.CreateDirectory(DatabasePath)
        Dim path As String = DatabasePath & "\" & name & ".mdb"
        IO.File.Create(path).Dispose()
        CurrentDatabase = path
        CreateSurveyTables()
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

    ''' <summary>
    ''' The grid's user: keys and clicks reach the grid as they do from the keyboard and mouse.
    ''' TypeInto goes to the cell, types the text key by key (an empty text presses Delete) and
    ''' presses Enter.
    ''' </summary>
    Public Sub TypeInto(ByVal grid As AxFPSpread.AxvaSpread, ByVal col As Integer, ByVal row As Integer, ByVal text As String)
        MoveTo(grid, col, row)
        If text = "" Then
            Press(grid, Keys.Delete)
            Return
        End If
        Raise(Cells(grid), "OnKeyPress", New KeyPressEventArgs(text(0)))
        Dim editor As TextBox = grid.Controls.OfType(Of TextBox)().Single()
        ' A locked cell opens no editor: the user's typing goes nowhere.
        For Each key As Char In text.Substring(1)
            Dim press As New KeyPressEventArgs(key)
            Raise(editor, "OnKeyPress", press)
            If editor.Visible AndAlso Not press.Handled Then editor.SelectedText = key
        Next
        Press(grid, Keys.Enter)
    End Sub

    ''' <summary>A click on the cell: it ticks or unticks a check box.</summary>
    Public Sub ClickCell(ByVal grid As AxFPSpread.AxvaSpread, ByVal col As Integer, ByVal row As Integer)
        MoveTo(grid, col, row)
        Raise(Cells(grid), "OnCellMouseClick", New DataGridViewCellMouseEventArgs(col - 1, row - 1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
    End Sub

    ''' <summary>Opens the combo box of the cell (F4) and clicks the item of this text ("&amp;&amp;" in the list shows "&amp;").</summary>
    Public Sub Choose(ByVal grid As AxFPSpread.AxvaSpread, ByVal col As Integer, ByVal row As Integer, ByVal item As String)
        MoveTo(grid, col, row)
        Press(grid, Keys.F4)
        Dim list As ContextMenuStrip = CType(grid.GetType().GetField("menu", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(grid), ContextMenuStrip)
        list.Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text.Replace("&&", "&") = item).PerformClick()
        list.Close()
    End Sub

    Public Sub Press(ByVal grid As AxFPSpread.AxvaSpread, ByVal key As Keys)
        Raise(grid, "ProcessCmdKey", New Message(), key)
    End Sub

    Private Sub MoveTo(ByVal grid As AxFPSpread.AxvaSpread, ByVal col As Integer, ByVal row As Integer)
        grid.Focus()
        ' Set twice: moving along the current row can land on the anchor of a joined cell.
        grid.ActiveCol = col
        grid.ActiveRow = row
        grid.ActiveCol = col
    End Sub

    Private Function Cells(ByVal grid As AxFPSpread.AxvaSpread) As DataGridView
        Return grid.Controls.OfType(Of DataGridView)().Single()
    End Function

    Friend Sub Raise(ByVal target As Control, ByVal method As String, ByVal ParamArray args() As Object)
        Dim handler As MethodInfo = target.GetType().GetMethods(BindingFlags.NonPublic Or BindingFlags.Instance).First(Function(m) m.Name = method AndAlso m.GetParameters().Length = args.Length)
        handler.Invoke(target, args)
    End Sub
End Module
