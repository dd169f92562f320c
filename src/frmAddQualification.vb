Public Class frmAddQualification

    ''' <summary>
    ''' Adds one qualification to lst_Qualifications and reloads frmOccQ's list, so that the new
    ''' qualification can be picked at once.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim nqfID As Integer
        If Not Integer.TryParse(Trim(txtNQFID.Text), nqfID) Then
            ShowMessage("Please enter the NQF ID of the qualification as a whole number.", "User Message")
            Exit Sub
        End If
        If ExecuteResultQuery("Select NQFID from lst_Qualifications where NQFID = ?", nqfID).Rows.Count <> 0 Then
            ShowMessage("This NQF ID is already in the list of qualifications.", "User Message")
            Exit Sub
        End If

        ExecuteNonResultQuery("insert into lst_Qualifications(NQFID, QualificationTitle, NQFField, NQFLevel)VALUES(?, ?, ?, ?)", nqfID, Trim(txtTitle.Text), Trim(txtField.Text), Trim(txtLevel.Text))
        frmOccQ.cboSelect.Items.Clear()
        frmOccQ.LoadQualifications()
        Me.Close()
    End Sub

    ''' <summary>
    ''' frmOccQ shows the same instance each time and a closed dialog is only hidden, so each
    ''' showing starts with empty boxes.
    ''' </summary>
    Private Sub frmAddQualification_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then
            txtNQFID.Clear() : txtTitle.Clear() : txtField.Clear() : txtLevel.Clear()
            ActiveControl = txtNQFID
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
