Imports System.IO
Module modGeneral
    Public gKeyList As New List(Of Object)
    Public selrow As Integer
    Public gEducatorID As String = ""
    ''' <summary>
    ''' Field initializers run in declaration order, so gReleaseDate and DatabasePath take gYear's
    ''' value at startup; with 2014 they become "15 November 2014" and "&lt;startup
    ''' folder&gt;\PrivateTVETData2014", and they do not follow later changes to gYear.
    ''' </summary>
    Public gYear As Integer = 2014
    ''' <summary>
    ''' Holds 0 or 1 through resetStatus and setStatus; ExitApplication sets it to 1 just before
    ''' asking the application to exit.
    ''' </summary>
    Public gStatus As Integer = 0
    Public gReleaseDate As String = "15 November " & gYear
    Public gReleaseVersion As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
    Public DatabasePath As String = Application.StartupPath & "\PrivateTVETData" & gYear.ToString
    Public CurrentDatabase As String = ""

    Public gProvCD As Integer
    Public gCollegeEMIS As Integer
    Public gCampusEMIS As Integer
    Public gCollegeName As String
    Public gCampusName As String

    ''' <summary>
    ''' Both paths are fixed at startup, and ErrorFile always lies inside Logpath, which is why the
    ''' folder must exist before the file is created.
    ''' </summary>
    Private Logpath As String = Application.StartupPath & "\Log"
    Private ErrorFile As String = Logpath & "\Error.txt"
    ''' <summary>
    ''' Writes one entry of timestamp, optional quoted command, exception message and a blank
    ''' separator line, but only once the folder check and then the file check succeed; if either
    ''' fails, a dialog is shown and nothing is written.
    ''' </summary>
    Sub LogError(ByVal ex As Exception, Optional ByVal command As String = "")
        If CreateErrorFolder() = True Then
            If CreateErrorFile() Then
                File.AppendAllText(ErrorFile, DateTime.Now & vbCrLf)
                If command <> "" Then File.AppendAllText(ErrorFile, "Error Executing: """ & command & """" & vbCrLf)
                File.AppendAllText(ErrorFile, "Reason: " & ex.Message & vbCrLf)
                File.AppendAllText(ErrorFile, vbCrLf)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same entry layout as the exception overload, except that the command is written without
    ''' surrounding quotes and the reason is the given text.
    ''' </summary>
    Sub LogError(ByVal msg As String, Optional ByVal command As String = "")
        If CreateErrorFolder() = True Then
            If CreateErrorFile() Then
                File.AppendAllText(ErrorFile, DateTime.Now & vbCrLf)
                If command <> "" Then File.AppendAllText(ErrorFile, "Error Executing: " & command & vbCrLf)
                File.AppendAllText(ErrorFile, "Reason: " & msg & vbCrLf)
                File.AppendAllText(ErrorFile, vbCrLf)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the log file already exists or was just created; the new file's handle is
    ''' disposed at once so later appends can open it.
    ''' </summary>
    Private Function CreateErrorFile() As Boolean
        Dim result As Boolean = False
        If File.Exists(ErrorFile) = False Then
            Try
                File.Create(ErrorFile).Dispose()
                result = True
            Catch ex As Exception
                ShowError("The application is unable to create an Error log File in " & vbCrLf & Logpath)
                result = False
            End Try
        Else
            result = True
        End If
        Return result
    End Function

    ''' <summary>
    ''' Returns True when the log folder already exists or was just created; on failure the user
    ''' sees a dialog naming the startup folder.
    ''' </summary>
    Private Function CreateErrorFolder() As Boolean
        Dim result As Boolean = False
        Dim folderExist As Boolean = IO.Directory.Exists(Logpath)
        If folderExist = False Then
            Try
                Directory.CreateDirectory(Logpath)
                result = True
            Catch ex As Exception
                ShowError("The application is unable to create an Error log Folder in " & vbCrLf & Application.StartupPath)
                result = False
            End Try
        Else
            result = True
        End If
        Return result
    End Function

    Sub AddAccess()
    End Sub

    Sub resetStatus()
        gStatus = 0
    End Sub

    Sub setStatus()
        gStatus = 1
    End Sub

    ''' <summary>
    ''' Maps 0 to 8 onto fixed two-letter codes, e.g. 2 gives "GP"; any other number, including
    ''' negatives, gives an empty string.
    ''' </summary>
    Function IntToProv(ByVal num As Integer) As String
        Dim prov As String = ""
        Select Case num
            Case 0
                prov = "EC"
            Case 1
                prov = "FS"
            Case 2
                prov = "GP"
            Case 3
                prov = "KZ"
            Case 4
                prov = "LP"
            Case 5
                prov = "MP"
            Case 6
                prov = "NC"
            Case 7
                prov = "NW"
            Case 8
                prov = "WC"
            Case Else
                prov = ""
        End Select

        Return prov

    End Function

    Sub ExitApplication()
        If ShowQuestion("Are you sure you want to exit the program?") Then
            ' Mono's Application.Exit raises FormClosing on the open pages; with gStatus set, their
            ' handlers take the resetStatus path. Each page's FormClosing sets it the same way before
            ' its own Application.Exit, which raises FormClosing on that page again.
            setStatus()
            Application.Exit()
        End If

    End Sub

    ''' <summary>
    ''' Reading moves the grid's current Col and Row to the requested cell and leaves them there;
    ''' any failure is logged and turns into an empty string.
    ''' </summary>
    Function GetSpreadCellValue(ByVal grid As AxFPSpread.AxvaSpread, ByVal col As Integer, ByVal row As Integer) As String
        Try
            grid.Col = col
            grid.Row = row
            Return grid.Value.ToString
        Catch ex As Exception
            LogError(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Writes through SetText with explicit coordinates, so unlike the getter it does not need to
    ''' set Col and Row first; the default value writes an empty string.
    ''' </summary>
    Sub SetSpreadCellValue(ByVal grid As AxFPSpread.AxvaSpread, ByVal col As Integer, ByVal row As Integer, Optional ByVal value As String = "")
        grid.SetText(col, row, value)
    End Sub

    ''' <summary>
    ''' Walks the inclusive rectangle row by row and replaces each value that converts to 0 with a
    ''' single space; a cell CInt cannot convert is logged and left as is, and the loop goes on to
    ''' the next cell.
    ''' </summary>
    Sub SuppressZero(ByVal grid As AxFPSpread.AxvaSpread, ByVal startCol As Integer, ByVal startRow As Integer, ByVal endCol As Integer, ByVal endRows As Integer)
        For row = startRow To endRows
            For col = startCol To endCol
                Try
                    Dim result As String
                    grid.Row = row
                    grid.Col = col
                    result = grid.Value.ToString
                    If CInt(result) = 0 Then
                        grid.SetText(col, row, " ")
                    End If

                Catch ex As Exception
                    LogError(ex)

                End Try

            Next
        Next
    End Sub

    ''' <summary>
    ''' Delcontrol picks the filter: 1 deletes by IDNumber from LectureID, 2 by the current college,
    ''' campus and gYear (passed as a query parameter), 3 by campus and head count type, 4 by
    ''' college; any other value deletes nothing. The global EMIS numbers must already be set for
    ''' cases 2 to 4.
    ''' </summary>
    Sub DeleteRec(ByVal tablename As String, ByVal Delcontrol As Integer, Optional ByVal LectureID As String = "", Optional ByVal vHeadCountType As Integer = 0)
        If Delcontrol = 1 Then

            ExecuteNonResultQuery("DELETE * FROM " & tablename & " WHERE " & "IDNumber = '" & safesql(LectureID) & "'")
        ElseIf Delcontrol = 2 Then

            ExecuteNonResultQuery("DELETE * FROM " & tablename & " WHERE collegeemisnumber = " & gCollegeEMIS & " and " & "CampusEmisNumber = " & gCampusEMIS & " and SurveyYear = ?", gYear)
        ElseIf Delcontrol = 3 Then

            ExecuteNonResultQuery("DELETE * FROM " & tablename & " WHERE CampusEmisNumber = " & gCampusEMIS & " and " & "HeadCountTableTypeCD = " & vHeadCountType)
        ElseIf Delcontrol = 4 Then

            ExecuteNonResultQuery("DELETE * FROM " & tablename & " WHERE CollegeEmisNumber = " & gCollegeEMIS)

        End If

    End Sub

    Sub ShowMessage(ByVal msg As String, Optional ByVal title As String = "User Message")
        MessageBox.Show(msg, title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Sub ShowError(ByVal msg As String, Optional ByVal title As String = "Error Message")
        MessageBox.Show(msg, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Only Yes returns True; No and closing the dialog both return False.
    ''' </summary>
    Function ShowQuestion(ByVal msg As String, Optional ByVal title As String = "User Question?") As Boolean
        Dim result As Integer = MessageBox.Show(msg, title, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If result = DialogResult.No Then
            Return False
        ElseIf result = DialogResult.Yes Then
            Return True
        Else
            'Person clicked close button
            Return False
        End If

    End Function

    ''' <summary>
    ''' Lets the form see key events before its focused control does.
    ''' </summary>
    Sub SetKeyPreview(ByRef form As Form)
        form.KeyPreview = True
    End Sub

End Module
