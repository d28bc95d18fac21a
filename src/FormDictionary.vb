' Lets the user edit a private copy of the shared Dictionary table in a grid, so nothing changes
' until Save. Save replaces the shared table's rows with the copy's rows and writes the data to
' XML. Cancel just closes the form, which drops the copy.
Imports ContinuumLogReader.Modules

Public Class FormDictionary

    Dim oDictionary As DataTable

    Private Sub FormDictionary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the help file location
        HelpProvider1.HelpNamespace = Application.StartupPath & "\ContinuumLogReader.chm"

        oDictionary = oData.Tables("Dictionary").Copy

        grdDictionary.DataSource = oDictionary

        Me.BindingContext(oDictionary).Position = 0

        grdDictionary.Sort(grdDictionary.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        grdDictionary.Columns(0).Width = 125
        grdDictionary.Columns(1).Width = 125
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim oRow As DataRow

        ' End Current editing of the rows
        Me.BindingContext(oDictionary).EndCurrentEdit()

        ' Clear old dictionary
        oData.Tables("Dictionary").Rows.Clear()

        For Each oRow In oDictionary.Rows
            ' ImportRow copies each row's values and row state into the shared table.
            oData.Tables("Dictionary").ImportRow(oRow)
        Next

        ' Save changes
        SaveDataToXML()

        ' Close
        Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dispose()
    End Sub


    Private Sub grdDictionary_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles grdDictionary.DataError
        Dim dgv As DataGridView

        ' A constraint failure is reported as a duplicate word, quoting the offending cell value.
        If TypeOf e.Exception Is ConstraintException Then
            dgv = sender
            MessageBox.Show("The word '" & dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value & "' is already in the list.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            ' This stops the grid from raising its default error after the message is shown.
            e.ThrowException = False
        End If
        If TypeOf e.Exception Is NoNullAllowedException Then
            MessageBox.Show(e.Exception.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            e.ThrowException = False
        End If

    End Sub

End Class
