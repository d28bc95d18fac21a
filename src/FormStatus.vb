' Displays a private copy of the shared speech table from Module1 in a grid, newest Id first. A
' refresh timer copies new rows across while holding a lock on the shared table, so the grid binds
' only to its own copy. The start and stop buttons call Module1 to begin or end reading and set
' the move-to-top checkbox, which starts or stops a second timer that keeps the current cell on
' the first visible row.
Imports ContinuumLogReader.Modules

Public Class FormStatus
    Dim oSpeech As DataTable
    Private Sub FormStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        HelpProvider1.HelpNamespace = Application.StartupPath & "\" & "ContinuumLogReader.chm"

        ' Clone copies only the schema, so the grid starts empty and is filled by timRefresh_Tick.
        oSpeech = Module1.oSpeechTable.Clone
        grdStatus.DataSource = oSpeech
        grdStatus.Sort(grdStatus.Columns(0), System.ComponentModel.ListSortDirection.Descending)
        ' Sorting the view by Id descending keeps newly imported rows at the top.
        oSpeech.DefaultView.Sort = "Id DESC"
        grdStatus.Columns(0).Width = 50
        grdStatus.Columns(1).Width = 50
        grdStatus.Columns(2).Width = 120
        grdStatus.Columns(3).Width = 50
        grdStatus.Columns(4).Width = 300
        grdStatus.Columns(5).Width = 50

        timRefresh.Start()

        ' Its CheckedChanged handler starts or stops timMoveCurTop to match whether reading is
        ' running.
        chkMoveCurTop.Checked = RunningThread
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Call Module1.StartReading()
        chkMoveCurTop.Checked = True
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Call Module1.StopReading()
        chkMoveCurTop.Checked = False
    End Sub

    Private Sub timRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timRefresh.Tick
        Dim Rows() As DataRow
        ' Counts are compared and rows copied under the same lock.
        SyncLock Module1.oSpeechTable
            If Module1.oSpeechTable.Rows.Count > oSpeech.Rows.Count Then
                ' Assumes ids count up from zero in row order. With 5 rows shown, this selects ids of
                ' 5 and up. Rows are imported in id order up to the first one with an empty Status, so
                ' the shown count stays the next id to import.
                Rows = Module1.oSpeechTable.Select("id+1 > " & oSpeech.Rows.Count, "Id")
                For Each Row As DataRow In Rows
                    ' This row and later ones are retried on a later tick.
                    If Row("Status") = String.Empty Then Exit For
                    oSpeech.ImportRow(Row)
                Next
            End If
        End SyncLock

    End Sub

    Private Sub timMoveCurTop_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timMoveCurTop.Tick
        grdStatus.CurrentCell = grdStatus.FirstDisplayedCell()
    End Sub

    Private Sub chkMoveCurTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMoveCurTop.CheckedChanged
        If chkMoveCurTop.Checked Then
            timMoveCurTop.Start()
        Else
            timMoveCurTop.Stop()
        End If
    End Sub
End Class
