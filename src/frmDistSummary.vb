''' <summary>
''' Form whose toolbar-button handler only shows an informational message and reads or changes no
''' data.
''' </summary>
Public Class frmDistSummary

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        ' The OK-only box is modal, and its result is ignored.
        MessageBox.Show("You can View/Export the information in this Distribution Summary from the Message Logs button on the EvraFen toolbar.", "EvraFen - Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
End Class
