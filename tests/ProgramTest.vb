Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading
Imports ContinuumLogReader.Forms
Imports ContinuumLogReader.Modules.Module1

' Module1 is one shared state, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts the program as My.Application does, by showing a new FormMain, from no Data.xml,
''' with what the speech stand-in writes captured; it ends by closing FormMain.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected Shared ReadOnly DataFile As String = Path.Combine(Application.StartupPath, "Data.xml")
    Protected ReadOnly LogFile As String = Path.GetTempFileName()
    Protected Spoken As StringWriter
    Protected Main As FormMain

    <DllImport("kernel32")> _
    Private Shared Function GlobalAddAtom(ByVal lpString As String) As Int32
    End Function

    Public Sub New()
        File.Delete(DataFile)
        Start()
    End Sub

    Protected Sub Start()
        Spoken = New StringWriter
        Console.SetOut(TextWriter.Synchronized(Spoken))
        Main = New FormMain
        Main.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A message box left open by a failed test would keep its thread, and so the run, alive.
        Do While CloseMessageBox(0) IsNot Nothing
        Loop
        If Not Main.IsDisposed Then Main.Close()
        File.Delete(LogFile)
    End Sub

    Protected ReadOnly Property Setting() As DataRow
        Get
            Return oData.Tables("Setting").Rows(0)
        End Get
    End Property

    ''' <summary>Data.xml as saved.</summary>
    Protected Shared Function Saved() As DataSet
        Dim oSaved As DataSet = oData.Clone
        oSaved.ReadXml(DataFile)
        Return oSaved
    End Function

    ''' <summary>Pumps messages, so that timers and invoked calls run, until the condition holds.</summary>
    Protected Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal nSeconds As Integer = 10) As Boolean
        Dim dStop As DateTime = DateTime.Now.AddSeconds(nSeconds)
        Do Until condition()
            If DateTime.Now > dStop Then Return False
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
        Return True
    End Function

    Protected Shared Sub Pause(ByVal nMilliseconds As Integer)
        Dim dStop As DateTime = DateTime.Now.AddMilliseconds(nMilliseconds)
        WaitFor(Function() DateTime.Now > dStop)
    End Sub

    ''' <summary>A log line of the given kind ("P", "T", "E" or " "), with the name padded to Name Length 12.</summary>
    Protected Shared Function Say(ByVal cKind As String, ByVal cPlayer As String, ByVal cText As String) As String
        Return cKind & " " & cPlayer.PadRight(12) & "> " & cText
    End Function

    ''' <summary>
    ''' Reads the log while the lines are added to it, and returns what is spoken from then on,
    ''' once every line taken into the speech table is spoken or skipped.
    ''' </summary>
    Protected Function ReadAloud(ByVal ParamArray aLines() As String) As String
        Setting("LogFile") = LogFile
        If CStr(Setting("NameLength")) = "0" Then Setting("NameLength") = 12
        Dim nStart As Integer = Spoken.ToString.Length
        StartReading()
        Pause(800)
        If aLines.Length > 0 Then File.AppendAllText(LogFile, String.Join(vbCrLf, aLines) & vbCrLf)
        Pause(1000)
        WaitFor(Function()
                    SyncLock oSpeechTable
                        Return oSpeechTable.Select("Status=''").Length = 0
                    End SyncLock
                End Function)
        StopReading()
        Return Spoken.ToString.Substring(nStart)
    End Function

    ''' <summary>Waits for the message box that the program shows, closes it and returns its text.</summary>
    Protected Shared Function CloseMessageBox(Optional ByVal nSeconds As Integer = 10) As String
        Dim dStop As DateTime = DateTime.Now.AddSeconds(nSeconds)
        Do
            Try
                For Each oForm As Form In Application.OpenForms
                    If oForm.GetType.Name = "MessageBoxForm" AndAlso oForm.IsHandleCreated Then
                        Dim cText As String = CStr(oForm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oForm))
                        oForm.Invoke(New MethodInvoker(AddressOf oForm.Close))
                        Return cText
                    End If
                Next
            Catch ex As InvalidOperationException
                ' The list of open forms changed while it was read.
            End Try
            Thread.Sleep(50)
        Loop While DateTime.Now < dStop
        Return Nothing
    End Function

    ''' <summary>Sends FormMain the WM_HOTKEY message that the desktop sends for the n-th saved hotkey.</summary>
    Protected Sub PressHotkey(ByVal nIndex As Integer)
        ' The same string gives the same atom that AddHotkey registered the hotkey with.
        Dim nAtom As Integer = GlobalAddAtom(CStr(nIndex) & "ContinuumLogReaderHotKey")
        Dim aArgs() As Object = {Message.Create(Main.Handle, &H312, New IntPtr(nAtom), IntPtr.Zero)}
        GetType(FormMain).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, aArgs)
    End Sub

    ''' <summary>
    ''' Clicks a menu item of FormMain and, once the form that it opens is shown, hands it to check,
    ''' which closes it with its own Save or Cancel.
    ''' </summary>
    Protected Sub OpenFromMenu(Of T As Form)(ByVal oItem As ToolStripMenuItem, ByVal check As Action(Of T))
        Dim oFailure As Exception = Nothing
        Dim blnDone As Boolean = False
        Dim oTimer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler oTimer.Tick, Sub()
                                    For Each oForm As Form In Application.OpenForms
                                        If TypeOf oForm Is T AndAlso oForm.Visible Then
                                            oTimer.Stop()
                                            Try
                                                check(CType(oForm, T))
                                            Catch ex As Exception
                                                oFailure = ex
                                                oForm.Dispose()
                                            End Try
                                            blnDone = True
                                            Exit For
                                        End If
                                    Next
                                End Sub
        oTimer.Start()
        oItem.PerformClick()
        WaitFor(Function() blnDone)
        oTimer.Dispose()
        If oFailure IsNot Nothing Then Throw New Exception("Check failed", oFailure)
        Assert.True(blnDone, "The menu item opened no " & GetType(T).Name)
    End Sub
End Class
