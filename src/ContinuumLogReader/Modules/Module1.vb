Imports ContinuumLogReader.Forms
Imports System
Imports System.Threading
Imports System.Data
Imports System.IO
Imports System.Runtime.InteropServices
Imports SpeechLib

Namespace Global.ContinuumLogReader.Modules
''' <summary>
''' Turns chat lines from a log file into speech and lets hotkeys and in-chat commands change what
''' gets spoken. InitApp must run first: it creates the voice, the table layouts and the atom table,
''' then fills them from Data.xml or from built-in defaults. StartReading launches two threads that
''' share oSpeechTable and stop when RunningThread goes False. ReadLog polls the log, parses each
''' line by its first character, filters it against the single Setting row and the Player table,
''' applies phonetics and the dictionary, and queues rows. ReadSpeech polls that queue every 250 ms
''' and passes text to the SAPI voice. Hotkeys (HotkeyPress) and "?" team commands
''' (CommandProcessing) toggle the same settings and save the whole DataSet after each change.
''' </summary>
Module Module1

#Region " Variable "

    ''' <summary>
    ''' Persisted tables Setting, Player, Dictionary and Hotkey, created by CreateDataSet and
    ''' written whole by SaveDataToXML. Most code reads Setting.Rows(0), so that row must exist;
    ''' FillDefaultValue adds it on first run, and afterwards it comes from the loaded file.
    ''' </summary>
    Public oData As DataSet
    ''' <summary>
    ''' Queue of lines to speak, shared by ReadLog, ReadSpeech and HotkeyPress, each of which locks
    ''' it with SyncLock. Status '' means pending; a row becomes "Read" once handed to the voice or
    ''' "Skip" once dropped.
    ''' </summary>
    Public oSpeechTable As DataTable
    ''' <summary>
    ''' Installed voices in SAPI enumeration order. Id is the index later passed to
    ''' GetVoices().Item, and the key is the description, so InitVoice can map the saved VoiceName
    ''' text back to an index.
    ''' </summary>
    Public oVoiceName As DataTable
    ''' <summary>
    ''' Action names offered for hotkeys; each must match a Case label in HotkeyPress character for
    ''' character, or pressing that hotkey does nothing.
    ''' </summary>
    Public oActionList As DataTable

    ''' <summary>
    ''' ReadLog and ReadSpeech run on these threads; both loops poll RunningThread, which
    ''' StartReading sets and StopReading clears.
    ''' </summary>
    Public ReadLogThread As Threading.Thread
    Public SpeechThread As Threading.Thread
    Public RunningThread As Boolean = False

    ''' <summary>
    ''' Created in InitApp before CreateDataSet, because the voice list is enumerated from it; every
    ''' spoken message goes through this single instance.
    ''' </summary>
    Public ModuleVoice As SpVoice

    ' Hot key handle
    Private pintHandle As IntPtr

    ' Atom list
    Private oAtoms As DataTable

#End Region

#Region " Hot Key API "

    ''' <summary>
    ''' The window handle receives WM_HOTKEY; Id is the atom value, which is reported back and used
    ''' in HotkeyPress to find the action.
    ''' </summary>
    Private Declare Function RegisterHotkey Lib "user32" Alias "RegisterHotKey" (ByVal hwnd As IntPtr, ByVal Id As Int32, _
    <MarshalAs(UnmanagedType.U4)> ByVal fsModifiers As Int32, <MarshalAs(UnmanagedType.U4)> ByVal vkey As Int32) As Boolean
    ''' <summary>
    ''' Called with the same handle and atom id that were used when the key was registered.
    ''' </summary>
    Private Declare Function UnregisterHotkey Lib "user32" Alias "UnregisterHotKey" (ByVal hwnd As Int32, _
    ByVal Id As Int32) As Boolean

    ''' <summary>
    ''' Returns the atom for a unique string; AddHotkey uses that number as the hotkey id.
    ''' </summary>
    <DllImport("kernel32", EntryPoint:="GlobalAddAtom", SetLastError:=True)> _
    Private Function GlobalAddAtom(<MarshalAs(UnmanagedType.LPTStr)> ByVal lpString As String) As Int32
    End Function

    ''' <summary>
    ''' Releases the atom once its hotkey is unregistered, so a later AddHotkey can register fresh
    ''' ones.
    ''' </summary>
    <DllImport("kernel32", EntryPoint:="GlobalDeleteAtom", SetLastError:=True)> _
    Private Function GlobalDeleteAtom(ByVal Atom As Int32) As Int32
    End Function

    ''' <summary>
    ''' Win32 modifier bits. The Hotkey table's Mod column is passed straight to RegisterHotkey, so
    ''' a combined value such as 3 means Ctrl+Alt.
    ''' </summary>
    Private Enum HotkeyModifierFlags
        MOD_ALT = 1
        MOD_CONTROL = 2
        MOD_SHIFT = 4
        MOD_WIN = 8
    End Enum

    ''' <summary>
    ''' Rebuilds every global hotkey from the Hotkey table. It needs oAtoms from CreateDataSet and
    ''' the window handle stored by InitApp.
    ''' </summary>
    Public Sub AddHotkey()
        ' Clearing the old registrations first means calling this again after editing hotkeys
        ' leaves no stale keys or atoms behind.
        If oAtoms.Rows.Count > 0 Then
            ' Remove all existing hotkeys before adding a new
            RemoveHotkey()
        End If

        Dim oAtomRow As DataRow
        For Each oRow As DataRow In oData.Tables("Hotkey").Rows
            ' The atom string is the current row count plus a fixed suffix, so the first hotkey
            ' uses "0ContinuumLogReaderHotKey", the second "1ContinuumLogReaderHotKey", and so on.
            oAtomRow = oAtoms.NewRow
            oAtomRow("Action") = oRow("Action")

            ' Generating global atom string.
            oAtomRow("Atom") = GlobalAddAtom(CStr(oAtoms.Rows.Count) & "ContinuumLogReaderHotKey")
            oAtoms.Rows.Add(oAtomRow)
            ' The atom row is already stored, so when WM_HOTKEY arrives with this id, HotkeyPress
            ' can find the action by primary key.
            RegisterHotkey(pintHandle, oAtomRow("Atom"), oRow("Mod"), oRow("Key"))
        Next
    End Sub

    ''' <summary>
    ''' Unregisters every hotkey and frees its atom, then empties the table so the next AddHotkey
    ''' numbering starts again at 0.
    ''' </summary>
    Public Sub RemoveHotkey()
        For Each oRow As DataRow In oAtoms.Rows
            UnregisterHotkey(pintHandle, oRow("Atom"))
            GlobalDeleteAtom(oRow("Atom"))
        Next
        oAtoms.Clear()
    End Sub

    ''' <summary>
    ''' Handles a pressed hotkey. The voice is refreshed from settings first so confirmations use
    ''' the current voice, volume and rate. An atom with no row is ignored.
    ''' </summary>
    Public Sub HotkeyPress(ByVal nAtom As Integer, ByRef oForm As Forms.FormMain)
        InitVoice(ModuleVoice)
        Dim oAtomRow As DataRow = oAtoms.Rows.Find(nAtom)
        If Not oAtomRow Is Nothing Then
            ' Compares against the same strings that CreateDataSet puts in oActionList.
            Select Case oAtomRow("Action")
                Case "Action : Start"
                    SpeakVoice(ModuleVoice, "Start")
                    StartReading()
                Case "Action : Stop"
                    ' Purges queued speech and stops the threads before saying "Stop"; StopReading
                    ' purges too, so announcing earlier would cut the word off.
                    SpeakVoice(ModuleVoice, True)
                    StopReading()
                    SpeakVoice(ModuleVoice, "Stop")
                Case "Action : Skip"
                    ' Skip stops the threads, marks every pending row Skip under the lock so the
                    ' restarted speech thread finds nothing old, then starts again.
                    SpeakVoice(ModuleVoice, True)
                    StopReading()
                    SyncLock oSpeechTable
                        Dim oDataRows() As DataRow = oSpeechTable.Select("Status=''")
                        SpeakVoice(ModuleVoice, "Skip")
                        For Each oDataRow As DataRow In oDataRows
                            oDataRow("Status") = "Skip"
                        Next
                    End SyncLock
                    StartReading()
                Case "Exit"
                    StopReading()
                    ' Spoken synchronously so "Exiting" finishes before the form closes.
                    SpeakVoice(ModuleVoice, "Exiting", False)
                    oForm.Close()
                ' Each Listen To action flips one Setting flag through ListenTo; the argument is
                ' the key ListenTo expects, for example "Chat 1" becomes "Chat1".
                Case "Listen To : Public"
                    ListenTo("Public")
                Case "Listen To : Private"
                    ListenTo("Private")
                Case "Listen To : Team"
                    ListenTo("Team")
                Case "Listen To : Freq"
                    ListenTo("Freq")
                Case "Listen To : Chat 1"
                    ListenTo("Chat1")
                Case "Listen To : Chat 2"
                    ListenTo("Chat2")
                Case "Listen To : Chat 3"
                    ListenTo("Chat3")
                Case "Listen To : Chat 4"
                    ListenTo("Chat4")
                Case "Listen To : Chat 5"
                    ListenTo("Chat5")
                Case "Listen To : Chat 6"
                    ListenTo("Chat6")
                Case "Listen To : Chat 7"
                    ListenTo("Chat7")
                Case "Listen To : Chat 8"
                    ListenTo("Chat8")
                Case "Listen To : Chat 9"
                    ListenTo("Chat9")
            End Select
        End If
    End Sub

#End Region

#Region " Program "

    '//
    '// Init program
    '//
    Public Sub InitApp(ByVal intHandle As IntPtr)
        ' Data.xml sits beside the executable; whether it exists decides below between writing
        ' defaults and loading.
        Dim oXMLFile As New FileInfo(Application.StartupPath & "\Data.xml")

        ModuleVoice = New SpVoiceClass
        ' Kept for AddHotkey and RemoveHotkey, which register hotkeys against this window.
        pintHandle = intHandle

        '// Create default settings that can be save to harddisk
        CreateDataSet()

        '// If there is no data file, then create one
        If oXMLFile.Exists = False Then
            ' First run: the defaults are written out at once so the next start takes the load
            ' path.
            FillDefaultValue()
            SaveDataToXML()
        Else
            ' Reads into the schema CreateDataSet just built, so column types, defaults and keys
            ' come from that code, not from the file.
            LoadDataFromXML()
        End If
    End Sub

    '//
    '// Create Dataset table structure
    '//
    Private Sub CreateDataSet()
        ' This one array is reused for every table's primary key; only element 0 is ever assigned.
        Dim oPrimaryKey(1) As DataColumn
        Dim oTable As DataTable
        Dim oDataRow As DataRow

        oData = New DataSet

        ' One-row options table. Its values come from the AddColumn defaults when FillDefaultValue
        ' creates the row; for example, VoiceVolume starts at 50.
        oTable = New DataTable("Setting")
        AddColumn(oTable, "LogFile", "System.String", String.Empty)
        AddColumn(oTable, "NameLength", "System.String", 0)
        AddColumn(oTable, "LogReaderMode", "System.Boolean", False)
        AddColumn(oTable, "ListenPrivMsg", "System.Boolean", True)
        AddColumn(oTable, "ListenTeam", "System.Boolean", True)
        AddColumn(oTable, "ListenPub", "System.Boolean", False)
        AddColumn(oTable, "ListenFreq", "System.Boolean", False)
        AddColumn(oTable, "ListenPMName", "System.String", String.Empty)
        AddColumn(oTable, "ListenC1", "System.Boolean", True)
        AddColumn(oTable, "ListenC2", "System.Boolean", True)
        AddColumn(oTable, "ListenC3", "System.Boolean", False)
        AddColumn(oTable, "ListenC4", "System.Boolean", False)
        AddColumn(oTable, "ListenC5", "System.Boolean", False)
        AddColumn(oTable, "ListenC6", "System.Boolean", False)
        AddColumn(oTable, "ListenC7", "System.Boolean", False)
        AddColumn(oTable, "ListenC8", "System.Boolean", False)
        AddColumn(oTable, "ListenC9", "System.Boolean", False)
        AddColumn(oTable, "ListenPlayerMarked", "System.Boolean", True)
        AddColumn(oTable, "ListenMagicWord", "System.String", String.Empty)
        AddColumn(oTable, "VoiceName", "System.String", String.Empty)
        ' CommandProcessing keeps volume within 0..100, rate within -10..10 and pitch within
        ' -24..24. VoiceSkipToEnd is the pending-word total above which ReadSpeech drops the
        ' backlog.
        AddColumn(oTable, "VoiceVolume", "System.Int16", 50)
        AddColumn(oTable, "VoiceRate", "System.Int16", 0)
        AddColumn(oTable, "VoicePitch", "System.Int16", 0)
        AddColumn(oTable, "VoiceSkipToEnd", "System.Int16", 50)
        oData.Tables.Add(oTable)

        ' Case-insensitive key, so a log name "samplepilot" still finds "SamplePilot". Phonetic is
        ' spoken in place of the name, Listen matters only when ListenPlayerMarked is on, and Mute
        ' always silences the player.
        oTable = New DataTable("Player")
        AddColumn(oTable, "Player", "System.String", String.Empty)
        oPrimaryKey(0) = oTable.Columns("Player")
        oTable.PrimaryKey = oPrimaryKey
        AddColumn(oTable, "Phonetic", "System.String", String.Empty)
        AddColumn(oTable, "Listen", "System.Boolean", True)
        AddColumn(oTable, "Mute", "System.Boolean", False)
        oTable.CaseSensitive = False
        oData.Tables.Add(oTable)

        ' Case-insensitive key on Word; ReplaceWithDictionary looks words up after lowercasing
        ' them.
        oTable = New DataTable("Dictionary")
        AddColumn(oTable, "Word", "System.String", String.Empty)
        oPrimaryKey(0) = oTable.Columns("Word")
        oTable.PrimaryKey = oPrimaryKey
        AddColumn(oTable, "Replacement", "System.String", String.Empty)
        oTable.CaseSensitive = False
        oData.Tables.Add(oTable)

        ' Each row is an action name from oActionList, a modifier sum and a virtual-key code,
        ' passed unchanged to RegisterHotkey.
        oTable = New DataTable("Hotkey")
        AddColumn(oTable, "Action", "System.String", String.Empty)
        AddColumn(oTable, "Mod", "System.Int32", 0)
        AddColumn(oTable, "Key", "System.Int32", 0)
        oData.Tables.Add(oTable)

        ' Create table that are not use for saving/loading
        oSpeechTable = New DataTable
        ' This table is not added to oData, so its rows are never saved. Word holds each row's
        ' word count, which ReadSpeech sums to size the backlog.
        AddColumn(oSpeechTable, "Id", "System.Int64", 0)
        AddColumn(oSpeechTable, "From", "System.String", String.Empty)
        AddColumn(oSpeechTable, "Player", "System.String", String.Empty)
        AddColumn(oSpeechTable, "Status", "System.String", String.Empty)
        AddColumn(oSpeechTable, "Text", "System.String", String.Empty)
        AddColumn(oSpeechTable, "Word", "System.Int16", 0)

        ' Build voice list
        Dim nLoop As Integer
        Dim oVoice As ISpeechObjectToken

        ' Ids count 0, 1, 2… in enumeration order, matching the index InitVoice later passes to
        ' GetVoices().Item.
        oVoiceName = New DataTable
        oVoiceName.Columns.Add("Id", Type.GetType("System.Int16"))
        oVoiceName.Columns.Add("Name", Type.GetType("System.String"))
        oPrimaryKey(0) = oVoiceName.Columns("Name")
        oVoiceName.PrimaryKey = oPrimaryKey

        nLoop = 0
        ' Empty attribute strings on both sides ask for every installed voice.
        For Each oVoice In ModuleVoice.GetVoices("", "")
            oDataRow = oVoiceName.NewRow
            oDataRow("Id") = nLoop
            oDataRow("Name") = oVoice.GetDescription
            oVoiceName.Rows.Add(oDataRow)
            nLoop += 1
        Next

        ' Build action list
        oActionList = New DataTable
        oActionList.Columns.Add("Action", Type.GetType("System.String"))
        AddRowActionList(oActionList, "Action : Start")
        AddRowActionList(oActionList, "Action : Stop")
        AddRowActionList(oActionList, "Action : Skip")
        AddRowActionList(oActionList, "Exit")
        AddRowActionList(oActionList, "Listen To : Public")
        AddRowActionList(oActionList, "Listen To : Private")
        AddRowActionList(oActionList, "Listen To : Team")
        AddRowActionList(oActionList, "Listen To : Freq")
        AddRowActionList(oActionList, "Listen To : Chat 1")
        AddRowActionList(oActionList, "Listen To : Chat 2")
        AddRowActionList(oActionList, "Listen To : Chat 3")
        AddRowActionList(oActionList, "Listen To : Chat 4")
        AddRowActionList(oActionList, "Listen To : Chat 5")
        AddRowActionList(oActionList, "Listen To : Chat 6")
        AddRowActionList(oActionList, "Listen To : Chat 7")
        AddRowActionList(oActionList, "Listen To : Chat 8")
        AddRowActionList(oActionList, "Listen To : Chat 9")

        ' Build hotkey
        oAtoms = New DataTable
        ' Keyed on the atom so HotkeyPress can find an action with Rows.Find(nAtom).
        oAtoms.Columns.Add("Atom", Type.GetType("System.Int32"))
        oAtoms.Columns.Add("Action", Type.GetType("System.String"))
        oPrimaryKey(0) = oAtoms.Columns("Atom")
        oAtoms.PrimaryKey = oPrimaryKey
    End Sub

    Private Sub AddRowActionList(ByRef oDataTable As DataTable, ByVal cValue As String)
        Dim oDataRow As DataRow

        oDataRow = oDataTable.NewRow
        oDataRow("Action") = cValue
        oDataTable.Rows.Add(oDataRow)
    End Sub

    '//
    '// Add column into the table
    '//
    Public Sub AddColumn(ByRef oDataTable As DataTable, ByVal cColumnName As String, ByVal cDataType As String, ByVal oDefaultValue As Object)
        ' AllowDBNull False means every column must hold a value, so new rows rely on the default
        ' given here. The type name is resolved with Type.GetType, which finds these System types
        ' by name.
        Dim oColumn As New DataColumn

        With oColumn
            .ColumnName = cColumnName
            .DefaultValue = oDefaultValue
            .AllowDBNull = False
            .DataType = Type.GetType(cDataType)
        End With
        oDataTable.Columns.Add(oColumn)
    End Sub

    ''' <summary>
    ''' Builds first-run data: one sample player, the single Setting row holding every column
    ''' default, and the dictionary.
    ''' </summary>
    Private Sub FillDefaultValue()
        Dim oDataRow As DataRow

        oDataRow = oData.Tables("Player").NewRow
        oDataRow("Player") = "SamplePilot"
        oDataRow("Phonetic") = "Sample Pilot"
        oDataRow("Listen") = True
        oData.Tables("Player").Rows.Add(oDataRow)

        oDataRow = oData.Tables("Setting").NewRow
        oData.Tables("Setting").Rows.Add(oDataRow)

        ' The embedded Dictionary resource is XML text, parsed straight into the Dictionary table.
        Dim oStringReader As New StringReader(My.Resources.Dictionary)
        oData.Tables("Dictionary").ReadXml(oStringReader)
    End Sub

    ''' <summary>
    ''' FileMode.Create truncates, so the file always holds the complete current DataSet. Commands,
    ''' ListenTo and first run all call this after each change.
    ''' </summary>
    Public Sub SaveDataToXML()
        Dim oFile As New FileStream(Application.StartupPath & "\Data.xml", FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
        oData.WriteXml(oFile)
        oFile.Close()
        oFile.Dispose()
    End Sub

    Public Sub LoadDataFromXML()
        ' Opened read-only with sharing, then read into the existing schema.
        Dim oFile As New FileStream(Application.StartupPath & "\Data.xml", FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        oData.ReadXml(oFile)
        oFile.Close()
        oFile.Dispose()
    End Sub

    '//
    '// Start the processing, filling the table for reading and also looking for 
    '// commands. This function filters out any lines that is not request by the user.
    '//
    Public Sub StartReading()
        ' The guard stops a second pair of threads from starting. The flag is set before the
        ' threads start so their loops see True on the first check.
        If RunningThread = False Then
            RunningThread = True
            ReadLogThread = New Threading.Thread(AddressOf ReadLog)
            ReadLogThread.Start()
            ' ReadLog fills oSpeechTable and ReadSpeech drains it; they coordinate only through
            ' that table's lock and the flag.
            SpeechThread = New Threading.Thread(AddressOf ReadSpeech)
            SpeechThread.Start()
        End If
    End Sub

    '//
    '//  Look for command and start the threading process of line reading
    '//
    Private Sub ReadLog()
        Dim cFrom, cPlayer, cText, cLine As String
        Dim oSettingRow, oPlayerRow, oSpeechRow As DataRow
        Dim oReader As StreamReader
        Dim oStream As FileStream
        Dim aString() As String
        Dim oFile As FileInfo

        ' Cached once, but it is the live row, so toggles made by commands or hotkeys while
        ' reading take effect on the next line.
        oSettingRow = oData.Tables("Setting").Rows(0)

        ' Check name length (if is 0 then no sense reading log file)
        If oSettingRow("NameLength") = 0 Then
            ' Validation runs on the worker thread. Each failure shows a message, clears the flag
            ' through StopReading and ends the thread.
            MessageBox.Show("Name length cannot egual to zero.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            StopReading()
            Exit Sub
        End If

        ' Check on the log file (must be one value)
        If oSettingRow("LogFile") = String.Empty Then
            MessageBox.Show("You must select a log file.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            StopReading()
            Exit Sub
        End If

        ' Check if the file exist
        oFile = New FileInfo(oSettingRow("LogFile"))
        If oFile.Exists = False Then
            MessageBox.Show("Log file not found.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            oFile = Nothing
            StopReading()
            Exit Sub
        End If
        oFile = Nothing

        ' Trying to open the log file
        Try
            ' FileShare.ReadWrite lets the program writing the log keep appending while it is read
            ' here.
            oStream = New FileStream(oSettingRow("LogFile"), FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
        Catch ex As Exception
            MessageBox.Show("Cannot open/read log file.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            StopReading()
            Exit Sub
        End Try

        oReader = New StreamReader(oStream)
        ' With LogReaderMode False, reading starts at the last byte, so only lines written from
        ' now on are spoken; with it True, the whole file is read from the start.
        If oStream.Length <> 0 And oSettingRow("LogReaderMode") = False Then
            oStream.Seek(-1, SeekOrigin.End)
        End If

        ' Each pass reads lines until ReadLine returns Nothing, then sleeps 250 ms. An Interrupt
        ' from StopReading breaks the sleep and ends the loop.
        Do While RunningThread = True
            cLine = oReader.ReadLine
            While cLine IsNot Nothing
                '// Look for just public, private, team and frequency message
                '// Identify who sent message
                cFrom = String.Empty : cPlayer = String.Empty : cText = String.Empty

                '// Remove any unwanted line
                If cLine.Trim <> String.Empty Then
                    ' The first character picks the channel: P private, T team, C chat, E
                    ' frequency, a space public. The fixed-width cases expect two prefix
                    ' characters, a name padded to NameLength, then two more characters: with
                    ' NameLength 10, "T Bob       > hi" gives the name from index 2 to 11 and text
                    ' from index 14.
                    Select Case cLine.Substring(0, 1)
                        Case "P"
                            '** Private message
                            If oSettingRow("ListenPrivMsg") = True Then
                                cFrom = "Priv"
                                ' A ':' at index 2 takes the player from the ListenPMName setting
                                ' and the text after the next ':'. A '(' takes the name up to ")>"
                                ' and the text after it. Otherwise the fixed-width layout applies.
                                If cLine.Substring(2, 1) = ":" Then
                                    '// Special case using ":"
                                    cPlayer = oSettingRow("ListenPMName")
                                    cText = cLine.Substring(cLine.IndexOf(":", 3) + 1)
                                ElseIf cLine.Substring(2, 1) = "(" Then
                                    '** Special case using "(xxxxxxx)>"
                                    cPlayer = cLine.Substring(3, cLine.IndexOf(")>") - 3)
                                    cText = cLine.Substring(cLine.IndexOf(")>") + 2)
                                ElseIf cLine.Length >= 4 + oSettingRow("NameLength") Then
                                    cPlayer = cLine.Substring(2, oSettingRow("NameLength"))
                                    cText = cLine.Substring(4 + oSettingRow("NameLength"))
                                End If
                            End If
                        ' Team text is extracted even with ListenTeam off, so "?" commands still
                        ' work; in that case cPlayer stays empty and nothing is spoken.
                        Case "T"
                            '** Team message
                            If cLine.Length < 4 + oSettingRow("NameLength") Then Exit Select
                            If oSettingRow("ListenTeam") = True Then
                                cFrom = "Team"
                                cPlayer = cLine.Substring(2, oSettingRow("NameLength"))
                            End If
                            cText = cLine.Substring(4 + oSettingRow("NameLength"))
                            '// Check if the player is executing an internal command (start with ?)
                            If cText.Length > 4 Then
                                If cText.Substring(0, 1) = "?" Then
                                    CommandProcessing(cText.Substring(1))
                                    cPlayer = String.Empty
                                End If
                            End If
                        ' A line is spoken only when index 4 is not ':' and the digit at index 2
                        ' names a channel whose ListenC flag is on. For "C 1 Bob> hi", the player
                        ' is "Bob" and the text is " hi", trimmed later.
                        Case "C"
                            '** Room chat message (more problem with player using chat without knowing that bracket means speech, and all end
                            '**  up speaking what the user didn't want to hear with the word surrounded bye brackets. 
                            If (cLine.Substring(4, 1) <> ":" And ((cLine.Substring(2, 1) = "1" And oSettingRow("ListenC1")) Or _
                               (cLine.Substring(2, 1) = "2" And oSettingRow("ListenC2")) Or _
                               (cLine.Substring(2, 1) = "3" And oSettingRow("ListenC3")) Or _
                               (cLine.Substring(2, 1) = "4" And oSettingRow("ListenC4")) Or _
                               (cLine.Substring(2, 1) = "5" And oSettingRow("ListenC5")) Or _
                               (cLine.Substring(2, 1) = "6" And oSettingRow("ListenC6")) Or _
                               (cLine.Substring(2, 1) = "7" And oSettingRow("ListenC7")) Or _
                               (cLine.Substring(2, 1) = "8" And oSettingRow("ListenC8")) Or _
                               (cLine.Substring(2, 1) = "9" And oSettingRow("ListenC9")))) Then
                                cFrom = "Chat " & cLine.Substring(2, 1)
                                cPlayer = cLine.Substring(4, cLine.IndexOf("> ") - 4)
                                cText = cLine.Substring(cLine.IndexOf("> ") + 1)
                            End If
                        ' Uses the same fixed-width layout as team lines.
                        Case "E"
                            '** Ship frequency message
                            If oSettingRow("ListenFreq") = True And cLine.Length >= 4 + oSettingRow("NameLength") Then
                                cFrom = "Freq"
                                cPlayer = cLine.Substring(2, oSettingRow("NameLength"))
                                cText = cLine.Substring(4 + oSettingRow("NameLength"))
                            End If
                        ' A public line must also have '>' right after the name field, at index 2
                        ' + NameLength.
                        Case " "
                            '** Public message
                            If oSettingRow("ListenPub") And cLine.Length >= (4 + oSettingRow("NameLength")) Then
                                If cLine.Substring(2 + oSettingRow("NameLength"), 1) = ">" Then
                                    cFrom = "Pub"
                                    cPlayer = cLine.Substring(2, oSettingRow("NameLength"))
                                    cText = cLine.Substring(4 + oSettingRow("NameLength"))
                                End If
                            End If
                    End Select

                    ' Padding from the fixed-width name field is trimmed off here, which the
                    ' Player lookup needs.
                    cPlayer = cPlayer.Trim
                    cText = cText.Trim

                    '** Filter for forget/start (magic word)
                    If oSettingRow("ListenMagicWord") <> String.Empty Then
                        ' The magic-word test is a case-sensitive substring search. Lines without
                        ' the word are dropped; with it, every occurrence is removed and the rest
                        ' is spoken.
                        If cText.IndexOf(oSettingRow("ListenMagicWord")) = -1 Then
                            ' Didn't find the magic word, then change the player to nothing and don't speak
                            cPlayer = String.Empty
                        Else
                            ' Just remove the magic word and continue
                            cText = cText.Replace(oSettingRow("ListenMagicWord"), "")
                        End If
                    End If

                    '// Extract more info like name phonetic and looking in the dictionary
                    If cPlayer <> String.Empty Then
                        ' Case-insensitive, because the Player table has CaseSensitive False.
                        oPlayerRow = oData.Tables("Player").Rows.Find(cPlayer)

                        If oPlayerRow IsNot Nothing Then
                            '** Since the player is marked, then check the listen field
                            If oSettingRow("ListenPlayerMarked") And Not oPlayerRow("Listen") Then
                                cPlayer = String.Empty
                            End If

                            '** Mute player
                            If oPlayerRow("Mute") = True Then
                                cPlayer = String.Empty
                            End If

                            ' Spoken text starts with the phonetic name, so "hello" from
                            ' SamplePilot becomes "Sample Pilot, hello".
                            cText = oPlayerRow("Phonetic") & ", " & ReplaceWithDictionary(cText)
                        Else
                            If oSettingRow("ListenPlayerMarked") = True Then
                                cPlayer = String.Empty
                            End If
                            ' An unknown player's raw name is spoken in front of the text.
                            cText = cPlayer & ", " & ReplaceWithDictionary(cText)
                        End If
                    End If

                    '// If we have something to add into the speech table
                    If cPlayer <> String.Empty Then
                        ' Words are counted by single spaces; "Sample Pilot, hello there" counts
                        ' 4.
                        aString = Split(cText, Space(1))

                        ' The speech thread and the status window read this table while rows are added.
                        SyncLock oSpeechTable
                            oSpeechRow = oSpeechTable.NewRow
                            ' Id is the row count before insertion, so the first row gets 0.
                            oSpeechRow("Id") = oSpeechTable.Rows.Count
                            oSpeechRow("From") = cFrom
                            oSpeechRow("Player") = cPlayer
                            oSpeechRow("Text") = cText
                            oSpeechRow("Word") = aString.Length
                            oSpeechTable.Rows.Add(oSpeechRow)
                        End SyncLock
                    End If
                End If
                cLine = oReader.ReadLine
            End While

            If oStream.Length <> 0 And oSettingRow("LogReaderMode") = False Then
                oStream.Seek(-1, SeekOrigin.End)
            End If

            Try
                Threading.Thread.Sleep(250)
            Catch ex As ThreadInterruptedException
                Exit Do
            End Try
        Loop

        oReader.Close()
        oReader = Nothing
        oStream.Close()
        oStream = Nothing
    End Sub

    '//
    '// Replace word into the desire "translation" file
    '//
    Private Function ReplaceWithDictionary(ByVal cLine As String) As String
        Dim cWord, cPreviousCharacter, cWordWithoutPoint, cSpecialCharacter As String
        Dim cSentence As String = String.Empty
        Dim oDataRow As DataRow
        Dim aWord() As String

        Dim counter As Integer = 0

        ' The whole line is lowercased, so every word comes out lowercase whether or not it is
        ' replaced.
        cLine = cLine.ToLower
        aWord = Split(cLine, Space(1))

        ' Empty tokens from double spaces are skipped; the remaining words are joined again with
        ' single spaces.
        For Each cWord In aWord
            If cWord.Trim <> String.Empty Then
                cWordWithoutPoint = String.Empty
                cPreviousCharacter = String.Empty
                counter = 0
                ' A character is kept while it has repeated fewer than two times in a row, so runs
                ' shrink to two: "lol!!!!" becomes "lol!!".
                For nLoop As Integer = 0 To cWord.Length - 1
                    If cPreviousCharacter = cWord.Substring(nLoop, 1) Then
                        counter += 1
                    Else
                        counter = 0
                    End If
                    If counter < 2 Then
                        cWordWithoutPoint += cWord.Substring(nLoop, 1)
                    End If
                    cPreviousCharacter = cWord.Substring(nLoop, 1)
                Next
                cWord = cWordWithoutPoint

                cSpecialCharacter = "!$?,."""
                ' The lookup key drops the characters ! $ ? , . and the double quote, so "lol!!"
                ' is looked up as "lol".
                For nLoop As Integer = 0 To cSpecialCharacter.Length - 1
                    cWordWithoutPoint = cWordWithoutPoint.Replace(cSpecialCharacter.Substring(nLoop, 1), String.Empty)
                Next
                oDataRow = oData.Tables("Dictionary").Rows.Find(cWordWithoutPoint)
                If oDataRow IsNot Nothing Then
                    ' When the stored word appears inside the shortened word, only that part is
                    ' replaced and surrounding punctuation is kept: "lol!!" becomes the
                    ' replacement followed by "!!". Otherwise the whole word is replaced.
                    If cWord.IndexOf(oDataRow("Word").ToString.ToLower) > -1 Then
                        cSentence &= cWord.Replace(oDataRow("Word").ToString.ToLower, oDataRow("Replacement")).ToString.Trim & Space(1)
                    Else
                        cSentence &= oDataRow("Replacement").ToString.Trim & Space(1)
                    End If
                Else
                    ' Words not found are kept, with their repeats already shortened.
                    cSentence &= cWord.Trim & Space(1)
                End If
            End If
        Next
        Return cSentence.Trim
    End Function

    '//
    '// Thread for reading the text
    '//
    Private Sub ReadSpeech()
        Dim cText As String
        Dim oDataRow As DataRow
        Dim oDataRows() As DataRow
        ' Cached live row, so setting changes apply on the next pass.
        Dim oSettingRow As DataRow = oData.Tables("Setting").Rows(0)

        While RunningThread = True
            ' Each pass holds the lock while choosing rows. The speak calls are asynchronous, so
            ' the lock is released without waiting for speech to finish.
            SyncLock oSpeechTable
                oDataRows = oSpeechTable.Select("Status=''")
                If oDataRows.Length > 0 Then
                    InitVoice(ModuleVoice)

                    '// Check if we reach the maximim number of words to read, then skip and speak skip
                    If oSpeechTable.Compute("sum(Word)", "Status=''") > oSettingRow("VoiceSkipToEnd") And _
                       oSettingRow("LogReaderMode") = False Then
                        ' The backlog is skipped when the Word total of the pending rows exceeds
                        ' VoiceSkipToEnd, and LogReaderMode is off. With the default 50, pending
                        ' rows of 20, 20 and 15 words (55) are all purged and marked Skip.
                        SpeakVoice(ModuleVoice, True)
                        SpeakVoice(ModuleVoice, "Skip")
                        For Each oDataRow In oDataRows
                            oDataRow("Status") = "Skip"
                        Next
                    Else
                        Try
                            ' Marked Read before speaking, so a row that throws is not picked up
                            ' again. At most one row is handed to the voice per 250 ms pass.
                            oDataRows(0)("Status") = "Read"
                            cText = oDataRows(0)("Text")

                            SpeakVoice(ModuleVoice, cText)
                        Catch ex As Exception
                            ' Any failure while speaking shows the exception and stops both
                            ' threads.
                            MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            StopReading()
                            Exit While
                        End Try
                    End If
                End If
            End SyncLock

            Try
                Threading.Thread.Sleep(250)
            Catch ex As ThreadInterruptedException
                Exit While
            End Try
        End While
    End Sub

    '//
    '// This function closes and exit the thread used to read the logfile
    '//
    Public Sub StopReading()
        ' Clearing the flag ends both loops, and Interrupt wakes their 250 ms sleeps. It does not
        ' wait for the threads; each exits from its own loop.
        If RunningThread = True Then
            RunningThread = False
            If ReadLogThread IsNot Nothing Then ReadLogThread.Interrupt()
            If SpeechThread IsNot Nothing Then SpeechThread.Interrupt()
            ' Drops any speech already queued with the voice.
            SpeakVoice(ModuleVoice, True)
            ReadLogThread = Nothing
            SpeechThread = Nothing
        End If
    End Sub

    '//
    '// DATA-DATA DICTIONARY
    '// SPEECH-SPEECH AFTER
    '// LISTEN TO CHECKED
    '// LISTEN TO PUBLIC/PRIVATE/TEAM/FREQ/CHAT ###
    '//
    Private Sub CommandProcessing(ByVal cCommand As String)
        ' Runs commands typed in team chat after "?". The first two space-separated tokens choose
        ' the command; the argument is the rest of the text after both tokens and their spaces, so
        ' names containing spaces survive.
        Dim aCommand() As String
        Dim oDataRow As DataRow
        Dim nValue As Integer
        Dim cPlayer, cPhonetic As String

        aCommand = Split(cCommand, Space(1))

        InitVoice(ModuleVoice)

        ' Need at least a command and sub
        If aCommand.Length < 2 Then Exit Sub

        Select Case aCommand(0)
            Case "player"
                If aCommand.Length < 3 Then Exit Sub
                Select Case aCommand(1)
                    Case "mute" '// PLAYER MUTE
                        ' "player mute Bob" flips Bob's Mute flag, announces the new state with
                        ' his phonetic name and saves. Names that are not found are ignored.
                        oDataRow = oData.Tables("Player").Rows.Find(cCommand.Substring(aCommand(0).Length + aCommand(1).Length + 2))
                        If oDataRow IsNot Nothing Then
                            If oDataRow("Mute") = True Then
                                oDataRow("Mute") = False
                                SpeakVoice(ModuleVoice, oDataRow("Phonetic") & ", not muted.")
                            Else
                                oDataRow("Mute") = True
                                SpeakVoice(ModuleVoice, oDataRow("Phonetic") & ", muted.")
                            End If
                            SaveDataToXML()
                        End If
                    Case "listen" '// PLAYER LISTEN
                        oDataRow = oData.Tables("Player").Rows.Find(cCommand.Substring(aCommand(0).Length + aCommand(1).Length + 2))
                        If oDataRow IsNot Nothing Then
                            If oDataRow("Listen") = True Then
                                oDataRow("Listen") = False
                                SpeakVoice(ModuleVoice, oDataRow("Phonetic") & ", not listening.")
                            Else
                                oDataRow("Listen") = True
                                SpeakVoice(ModuleVoice, oDataRow("Phonetic") & ", listening.")
                            End If
                            SaveDataToXML()
                        End If
                    Case "add" '// PLAYER ADD
                        cCommand = cCommand.Substring(aCommand(0).Length + aCommand(1).Length + 2)
                        ' "player add Bob:Bobby" splits at the first ':' into player "Bob" and
                        ' phonetic "Bobby". An existing player has only the phonetic replaced.
                        If cCommand.IndexOf(":") < 0 Then Exit Sub
                        cPlayer = cCommand.Substring(0, cCommand.IndexOf(":"))
                        cPhonetic = cCommand.Substring(cCommand.IndexOf(":") + 1)
                        oDataRow = oData.Tables("Player").Rows.Find(cPlayer)

                        ' Nothing is saved when both the name and the phonetic are blank.
                        If (cPlayer & cPhonetic).Trim <> String.Empty Then
                            If oDataRow IsNot Nothing Then
                                oDataRow("Phonetic") = cPhonetic
                                SpeakVoice(ModuleVoice, "Replaced player phonetic for, " & cPhonetic)
                            Else
                                oDataRow = oData.Tables("Player").NewRow
                                oDataRow("Player") = cPlayer
                                oDataRow("Phonetic") = cPhonetic
                                SpeakVoice(ModuleVoice, "Added player, " & cPhonetic)
                                oData.Tables("Player").Rows.Add(oDataRow)
                            End If
                            SaveDataToXML()
                        End If
                    Case "del" '// PLAYER DEL
                        cCommand = cCommand.Substring(aCommand(0).Length + aCommand(1).Length + 2)
                        oDataRow = oData.Tables("Player").Rows.Find(cCommand)

                        If oDataRow IsNot Nothing Then
                            SpeakVoice(ModuleVoice, "Deleted player " & oDataRow("Phonetic"))
                            oDataRow.Delete()
                            SaveDataToXML()
                        End If
                End Select
            '// LISTEN [PRIVATE/PUBLIC/TEAM]
            Case "listen"
                ' "listen team" passes "team" to ListenTo; unknown names do nothing.
                ListenTo(aCommand(1))
            Case "dict"
                '// DICTIONARY SECTION
                If aCommand.Length < 3 Then Exit Sub
                Select Case aCommand(1)
                    Case "add" '// DICTIONARY ADD
                        cCommand = cCommand.Substring(aCommand(0).Length + aCommand(1).Length + 2)
                        ' "dict add lol#laughing" splits at the first '#' into word "lol" and
                        ' replacement "laughing", adding the word or replacing an existing entry.
                        If cCommand.IndexOf("#") < 0 Then Exit Sub
                        cPlayer = cCommand.Substring(0, cCommand.IndexOf("#"))
                        cPhonetic = cCommand.Substring(cCommand.IndexOf("#") + 1)
                        oDataRow = oData.Tables("Dictionary").Rows.Find(cPlayer)

                        If (cPlayer & cPhonetic).Trim <> String.Empty Then
                            If oDataRow IsNot Nothing Then
                                oDataRow("Replacement") = cPhonetic
                                SpeakVoice(ModuleVoice, "Replaced word by, " & cPhonetic)
                            Else : oDataRow = oData.Tables("Dictionary").NewRow
                                oDataRow("Word") = cPlayer
                                oDataRow("Replacement") = cPhonetic
                                SpeakVoice(ModuleVoice, "Added word, " & cPhonetic)
                                oData.Tables("Dictionary").Rows.Add(oDataRow)
                            End If
                            SaveDataToXML()
                        End If
                    Case "del" '// DICTIONARY DEL
                        cCommand = cCommand.Substring(aCommand(0).Length + aCommand(1).Length + 2)
                        oDataRow = oData.Tables("Dictionary").Rows.Find(cCommand)

                        If oDataRow IsNot Nothing Then
                            SpeakVoice(ModuleVoice, "Deleted word, " & oDataRow("Replacement"))
                            oDataRow.Delete()
                            SaveDataToXML()
                        End If
                End Select

            '// SPEECH SECTION
            Case "speech"
                If aCommand.Length < 3 Then Exit Sub
                ' The third token must be numeric. Out-of-range values are ignored without any
                ' spoken reply.
                If Not IsNumeric(aCommand(2)) Then Exit Sub
                nValue = CInt(aCommand(2))

                Select Case aCommand(1)
                    Case "volume" '// SPEECH VOLUME
                        If nValue >= 0 And nValue <= 100 Then
                            ' The confirmation is spoken before the setting changes, so it still
                            ' uses the old volume.
                            SpeakVoice(ModuleVoice, "Voice volume, " & nValue.ToString)
                            oData.Tables("Setting").Rows(0)("VoiceVolume") = nValue
                            SaveDataToXML()
                        End If
                    Case "rate" '// SPEECH RATE
                        If nValue >= -10 And nValue <= 10 Then
                            SpeakVoice(ModuleVoice, "Voice rate, " & nValue.ToString)
                            oData.Tables("Setting").Rows(0)("VoiceRate") = nValue
                            SaveDataToXML()
                        End If
                    Case "pitch" '// SPEECH PITCH
                        If nValue >= -24 And nValue <= 24 Then
                            SpeakVoice(ModuleVoice, "Voice pitch, " & nValue.ToString)
                            oData.Tables("Setting").Rows(0)("VoicePitch") = nValue
                            SaveDataToXML()
                        End If
                End Select
        End Select
    End Sub

    '//
    '// Allow switching of option when the player issue a on/off message 
    '//  
    Private Sub ListenTo(ByVal strMsgType As String)
        ' Flips one Setting flag, chosen by a case-insensitive name, and announces the new state
        ' using the name as given. Unmatched names leave cName empty, so nothing changes or saves.
        InitVoice(ModuleVoice)
        Dim cName As String = String.Empty

        Select Case strMsgType.ToLower
            Case "public"
                cName = "ListenPub"
            Case "private"
                cName = "ListenPrivMsg"
            Case "team"
                cName = "ListenTeam"
            Case "freq"
                cName = "ListenFreq"
            Case "chat1"
                cName = "ListenC1"
            Case "chat2"
                cName = "ListenC2"
            Case "chat3"
                cName = "ListenC3"
            Case "chat4"
                cName = "ListenC4"
            Case "chat5"
                cName = "ListenC5"
            Case "chat6"
                cName = "ListenC6"
            Case "chat7"
                cName = "ListenC7"
            Case "chat8"
                cName = "ListenC8"
            Case "chat9"
                cName = "ListenC9"
            Case "checked"
                cName = "ListenPlayerMarked"
        End Select
        If cName <> String.Empty Then
            If oData.Tables("Setting").Rows(0)(cName) = True Then
                SpeakVoice(ModuleVoice, "Listen to " & strMsgType & ", off")
                oData.Tables("Setting").Rows(0)(cName) = False
            Else
                SpeakVoice(ModuleVoice, "Listen to " & strMsgType & ", on")
                oData.Tables("Setting").Rows(0)(cName) = True
            End If
            SaveDataToXML()
        End If
    End Sub

#End Region

#Region " Voice decoding "

    '//
    '// Initialize voice from global settings
    '//
    Public Sub InitVoice(ByRef oVoice As SpVoice)
        Dim oRow As DataRow
        Dim nVoice As Short = 0

        ' A saved VoiceName that is empty or not installed leaves nVoice at 0, the first installed
        ' voice.
        oRow = oVoiceName.Rows.Find(oData.Tables("Setting").Rows(0)("VoiceName"))
        If Not oRow Is Nothing Then
            nVoice = oRow("Id")
        End If
        ' The voice is reassigned only when its token Id differs, so repeated calls do not reset
        ' the engine; after a switch, AudioOutputStream is set to Nothing.
        If oVoice.Voice.Id <> oVoice.GetVoices("", "").Item(nVoice).Id Then
            oVoice.Voice = oVoice.GetVoices("", "").Item(nVoice)
            oVoice.AudioOutputStream = Nothing
        End If

        ' Volume and rate are assigned only when they differ from the saved settings.
        If oVoice.Volume <> oData.Tables("Setting").Rows(0)("VoiceVolume") Then
            oVoice.Volume = oData.Tables("Setting").Rows(0)("VoiceVolume")
        End If
        If oVoice.Rate <> oData.Tables("Setting").Rows(0)("VoiceRate") Then
            oVoice.Rate = oData.Tables("Setting").Rows(0)("VoiceRate")
        End If
    End Sub

    ''' <summary>
    ''' Angle brackets are stripped so chat text cannot form SAPI XML tags. The text is wrapped in a
    ''' pitch element, for example pitch 5 gives &lt;pitch absmiddle="5"&gt;hello&lt;/pitch&gt;, and
    ''' queued asynchronously, so the call returns at once.
    ''' </summary>
    Public Sub SpeakVoice(ByVal oVoice As SpVoice, ByVal strText As String)
        If oVoice Is Nothing Then Exit Sub

        strText = strText.Replace("<", String.Empty)
        strText = strText.Replace(">", String.Empty)
        Dim nFlag As Int32 = SpeechVoiceSpeakFlags.SVSFIsXML

        nFlag += SpeechVoiceSpeakFlags.SVSFlagsAsync
        strText = "<pitch absmiddle=""" & oData.Tables("Setting").Rows(0)("VoicePitch") & """>" & strText & "</pitch>"
        oVoice.Speak(strText, nFlag)
    End Sub

    ''' <summary>
    ''' Same as the two-argument overload, but with Async False the call blocks until the text is
    ''' spoken.
    ''' </summary>
    Public Sub SpeakVoice(ByVal oVoice As SpVoice, ByVal strText As String, ByVal Async As Boolean)
        If oVoice Is Nothing Then Exit Sub

        strText = strText.Replace("<", String.Empty)
        strText = strText.Replace(">", String.Empty)
        Dim nFlag As Int32 = SpeechVoiceSpeakFlags.SVSFIsXML

        If Async = True Then
            nFlag += SpeechVoiceSpeakFlags.SVSFlagsAsync
        End If
        strText = "<pitch absmiddle=""" & oData.Tables("Setting").Rows(0)("VoicePitch") & """>" & strText & "</pitch>"
        oVoice.Speak(strText, nFlag)
    End Sub

    ''' <summary>
    ''' With blnPurge True, speaking Nothing with the purge flag discards current and queued speech;
    ''' False does nothing.
    ''' </summary>
    Public Sub SpeakVoice(ByVal oVoice As SpVoice, ByVal blnPurge As Boolean)
        If oVoice Is Nothing Then Exit Sub

        If blnPurge = True Then
            oVoice.Speak(Nothing, SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak)
        End If
    End Sub

#End Region

End Module

End Namespace
