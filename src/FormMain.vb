Imports ContinuumLogReader.Modules.Module1

''' <summary>
''' Its window handle is the one InitApp gets at load, so hotkeys registered then post WM_HOTKEY
''' here, and WndProc hands each one to HotkeyPress together with this form.
''' </summary>
Public Class FormMain
    ''' <summary>
    ''' Windows posts this message, &amp;H312 or 786, to the window that a pressed hotkey is
    ''' registered to.
    ''' </summary>
    Private Const WM_HOTKEY As Integer = &H312

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The handle is the window that the saved hotkeys are registered to.
        InitApp(Handle)
        AddHotkey()
    End Sub

    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        StopReading()
        RemoveHotkey()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_HOTKEY Then
            ' WParam carries the atom that the hotkey was registered with.
            HotkeyPress(m.WParam.ToInt32, Me)
        End If
        ' Every message still reaches the base WndProc, WM_HOTKEY included, so the form keeps its
        ' default handling.
        MyBase.WndProc(m)
    End Sub

    Private Sub mnuOptionsSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsSettings.Click
        Dim oForm As New FormSetting
        ' ShowDialog with this form as owner blocks until the dialog closes and keeps the main
        ' form disabled meanwhile.
        oForm.ShowDialog(Me)
    End Sub

    Private Sub mnuOptionsPlayerList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsPlayerList.Click
        Dim oForm As New FormPlayer
        oForm.ShowDialog(Me)
    End Sub

    Private Sub mnuOptionsDictionary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptionsDictionary.Click
        Dim oForm As New FormDictionary
        oForm.ShowDialog(Me)
    End Sub

    Private Sub mnuActionsShowStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuActionsShowStatus.Click
        Dim oForm As New FormStatus
        ' Unlike the option dialogs, the status window is modeless: Show returns at once and the
        ' main form stays usable.
        oForm.Show(Me)
    End Sub
End Class
