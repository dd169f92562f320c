Public Class frmDisabilities

    ''' <summary>
    ''' Lists the disability codes with the names of frmSNELearners' rows 4 to 19 (codes 1 to
    ''' 16), so that the definitions always match the page.
    ''' </summary>
    Private Sub frmDisabilities_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lstDisabilities.Items.Clear()
        For code As Integer = 1 To 16
            lstDisabilities.Items.Add(code & "   " & GetSpreadCellValue(frmSNELearners.grid, 1, code + 3))
        Next
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
