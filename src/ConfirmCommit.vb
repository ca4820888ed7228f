''' <summary>
''' Modal dialog that reports failed records for a table, shows the error text, and returns OK or
''' Cancel from its two buttons.
''' </summary>
Public Class ConfirmCommit

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Overloads Function ShowDialog(ByVal totalCount As Integer, ByVal errorCount As Integer, ByVal tableHumanName As String, ByVal errorMessage As String, ByVal owner As Form, ByVal canCancel As Boolean) As DialogResult
        ' With canCancel False only OK stays visible, so the dialog merely informs.
        Me.lblQuestionMessage.Visible = canCancel
        Me.Cancel_Button.Visible = canCancel
        Return ShowDialog(totalCount, errorCount, tableHumanName, errorMessage, owner)
    End Function

    Public Overloads Function ShowDialog(ByVal totalCount As Integer, ByVal errorCount As Integer, ByVal tableHumanName As String, ByVal errorMessage As String, ByVal owner As Form) As DialogResult
        ' Each label's own text serves as the format template: here {0} gets errorCount and {1}
        ' the table name.
        Me.lblErrorMessage.Text = String.Format(Me.lblErrorMessage.Text, errorCount, tableHumanName)
        ' The remainder is shown, e.g. 10 total and 3 errors gives 7.
        Me.lblQuestionMessage.Text = String.Format(Me.lblQuestionMessage.Text, (totalCount - errorCount))
        ' errorMessage must not be Nothing, as Trim is called on it.
        Me.txtErrorMessage.Text = errorMessage.Trim()
        Return Me.ShowDialog(owner)
    End Function

End Class
