' Edits the "Player" table through a detached copy. Load copies it into the grid sorted by the
' first column. Save commits the pending edit, replaces the shared table's rows with the copy's
' and writes the data out. Cancel just disposes the form. Duplicate and missing values reported by
' the grid are shown as messages instead of thrown.
Imports ContinuumLogReader.Modules.Module1

Public Class FormPlayer
    'Load the data into the dataGridView and sort
    Private oPlayer As DataTable
    Private Sub FormPlayer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HelpProvider1.HelpNamespace = Application.StartupPath & "\ContinuumLogReader.chm"
        ' Working on a copy keeps edits out of the shared table until Save, so Cancel needs no
        ' rollback.
        oPlayer = oData.Tables("Player").Copy
        grdPlayer.DataSource = oPlayer
        BindingContext(oPlayer).Position = 0
        grdPlayer.Sort(grdPlayer.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        grdPlayer.Columns(0).Width = 125
        grdPlayer.Columns(1).Width = 125
        grdPlayer.Columns(2).Width = 50
        grdPlayer.Columns(3).Width = 50
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Dim oRow As DataRow
        ' Commits the row still being edited; otherwise its last change would be missing from the
        ' import.
        BindingContext(oPlayer).EndCurrentEdit()
        oData.Tables("Player").Rows.Clear()
        For Each oRow In oPlayer.Rows
            oData.Tables("Player").ImportRow(oRow)
        Next
        SaveDataToXML()
        Me.Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Dispose()
    End Sub
 
    Private Sub grdPlayer_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdPlayer.DataError
        If TypeOf e.Exception Is ConstraintException Then
            Dim view As DataGridView = CType(sender, DataGridView)
            MessageBox.Show("The player '" & view.Rows(e.RowIndex). _
               Cells(e.ColumnIndex).Value & "' is already in the list.", _
                "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Stops the grid from rethrowing the exception after the message is shown.
            e.ThrowException = False
        End If
        If TypeOf e.Exception Is NoNullAllowedException Then
            MessageBox.Show(e.Exception.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.ThrowException = False
        End If
    End Sub
End Class
