' Persists the messenger's settings, user profiles, groups, message history and logs as XML files
' under the per-user application-data folder, and saves RTF message bodies and drafts under the
' program folder. Most writers follow one pattern. They make sure the folder exists, seed an empty
' document through WriteToFile when the file is missing or zero-length, and load it into a fresh
' DataSet. They then find a table by name, create it with string columns or update its first or
' matching row, and write the whole set back. Settings.xml holds several such tables side by side,
' each named by the caller. Message history instead goes through the shared dsMessage, which
' ReadMessage loads and WriteMessage appends to, while the scheduled chat logs are built node by
' node with XmlDocument.
Imports System.Xml
Imports System.IO
Imports System.Data
Imports System.Drawing
Imports System.Math
Imports System.Xml.XPath
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.Globalization

''' <summary>
''' Module members are shared, so the path fields and imageList exist once for the whole program.
''' </summary>
Module XMLWriter

    ''' <summary>
    ''' Folder of the running executable; the smiley images and the Inbox, Sent and draft RTF files
    ''' live beneath it, and the paths returned by SaveMessageRTF and SaveDraft are relative to it.
    ''' </summary>
    Public _StartupPath As String = Application.StartupPath
    ''' <summary>
    ''' Per-user application-data folder with every match of the pattern "1.8.3" replaced, ignoring
    ''' case, by "1.5", so the XML files below resolve under that folder. The pattern is a regular
    ''' expression, so each dot matches any single character.
    ''' </summary>
    Public _CUserPath As String = Regex.Replace(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData, "1.8.3", "1.5", RegexOptions.IgnoreCase)
    ''' <summary>
    ''' Settings.xml holds several independent tables, each named by the caller: per-user window
    ''' geometry rows, and single-row tables for network, spelling, general and logging options.
    ''' </summary>
    Public MUSER As String = _CUserPath & "\XML\Settings\Settings.xml"
    Private MPROFILE As String = _CUserPath & "\XML\Settings\Profile.xml"
    Public MGROUP As String = _CUserPath & "\XML\Settings\Group.xml"
    ''' <summary>
    ''' The log sits under PcMessenger\Logs rather than under XML, so its writer creates those
    ''' folders itself.
    ''' </summary>
    Private MLOG As String = _CUserPath & "\PcMessenger\Logs\Log.xml"
    Public MMESSAGE As String = _CUserPath & "\XML\History\Message.xml"
    ''' <summary>
    ''' LoadImages replaces this with a new list each time it runs; anything holding the earlier
    ''' instance keeps the old images.
    ''' </summary>
    Public imageList As New ImageList
    ''' <summary>
    ''' Looks up one user's saved geometry in the table named _Screen and returns the first matching
    ''' row. It returns Nothing when the file is absent, has no tables, lacks that table or has no
    ''' row for the user. A missing table makes Tables(_Screen) return Nothing and Select throw,
    ''' which the Catch also turns into Nothing.
    ''' </summary>
    Public Function GetScreenSettings(ByVal _User As String, ByVal _Screen As String) As DataRow
        Dim oDocument As DataSet
        Dim oRows() As DataRow
        Try
            ' Read-only lookup: nothing is created or seeded when the file is absent.
            If File.Exists(MUSER) Then
                oDocument = New DataSet
                oDocument.ReadXml(MUSER)
                ' A freshly seeded file holding only the empty Root element reads back with no
                ' tables.
                If oDocument.Tables.Count = 0 Then
                    Return Nothing
                End If

                ' Apostrophes are doubled because the filter is a DataTable expression in single
                ' quotes; a user a'b is searched as 'a''b'.
                oRows = oDocument.Tables(_Screen).Select("USER='" & Replace(_User, "'", "''") & "'")
                If oRows.Length <> 0 Then
                    Return oRows(0)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Saves window position, size and splitter distance for one user in the table named _Screen,
    ''' editing that user's row or adding one. All six values are stored as strings in string
    ''' columns.
    ''' </summary>
    Public Function WriteToScreenSettings(ByVal _User As String, ByVal _x As String, ByVal _y As String, _
                                      ByVal _width As String, ByVal _height As String, ByVal _SplitDistance As String, ByVal _Screen As String) As Boolean
        Dim oRow As DataRow
        Dim oDocument As New DataSet
        Dim oTable As DataTable
        Dim oRows() As DataRow
        Dim blnNewTable As Boolean = False
        oTable = Nothing

        If Not System.IO.Directory.Exists(_CUserPath & "\XML") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML")
        End If
        If Not System.IO.Directory.Exists(_CUserPath & "\XML\Settings") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML\Settings")
        End If

        ' ReadXml throws on a zero-length file, so both a missing and an empty file are first
        ' replaced by the minimal document WriteToFile writes; every writer below repeats this
        ' step for its own file.
        Dim fi As New FileInfo(MUSER)
        If Not fi.Exists Then
            WriteToFile(fi)
        Else
            If fi.Length = 0 Then
                WriteToFile(fi)
            End If
        End If
        fi = Nothing
        oDocument.ReadXml(MUSER)
        oTable = oDocument.Tables(_Screen)
        ' A Nothing table means this screen was never saved; the Else branch builds it with all
        ' six columns.
        If Not IsNothing(oTable) Then
            ' Only the first matching row is edited; any further rows for the same user stay as
            ' they were.
            oRows = oTable.Select("USER='" & Replace(_User, "'", "''") & "'")
            '**********
            Try
                If oRows.Length > 0 Then
                    oRow = oRows(0)
                    oRow.BeginEdit()
                    oRow.Item("USER") = _User
                    oRow.Item("X") = _x
                    oRow.Item("Y") = _y
                    oRow.Item("WIDTH") = _width
                    oRow.Item("HEIGHT") = _height
                    oRow.Item("SPLDISTANCE") = _SplitDistance
                    oRow.EndEdit()
                Else
                    oRow = oTable.NewRow()
                    oRow.Item("USER") = _User
                    oRow.Item("X") = _x
                    oRow.Item("Y") = _y
                    oRow.Item("WIDTH") = _width
                    oRow.Item("HEIGHT") = _height
                    oRow.Item("SPLDISTANCE") = _SplitDistance
                    oTable.Rows.Add(oRow)
                    oTable.AcceptChanges()
                End If
            Catch ex As Exception
                ' RejectChanges undoes pending edits on the table, yet the file is still rewritten
                ' below with whatever the table then holds.
                oTable.RejectChanges()
                MsgBox(ex.Message & " Cannot change row to Setting file.")

            End Try
        Else
            Try
                blnNewTable = True
                oTable = New DataTable(_Screen)
                oTable.Columns.Add("USER")
                oTable.Columns.Add("X")
                oTable.Columns.Add("Y")
                oTable.Columns.Add("WIDTH")
                oTable.Columns.Add("HEIGHT")
                oTable.Columns.Add("SPLDISTANCE")

                oRow = oTable.NewRow()
                oRow.Item("USER") = _User
                oRow.Item("X") = _x
                oRow.Item("Y") = _y
                oRow.Item("WIDTH") = _width
                oRow.Item("HEIGHT") = _height
                oRow.Item("SPLDISTANCE") = _SplitDistance
                oTable.Rows.Add(oRow)
                oTable.AcceptChanges()
            Catch ex As Exception
                oTable.RejectChanges()
                MsgBox(ex.Message & " Cannot add new row to Setting file.")
            End Try
        End If

        ' A table built in this call is not yet part of the set, so it has to be added before
        ' WriteXml or the new screen would never reach the file.
        If blnNewTable Then
            oDocument.Tables.Add(oTable)
        End If
        Try
            ' WriteXml rewrites the whole file from the set, so every other table read from
            ' Settings.xml is written back along with this one.
            oDocument.WriteXml(MUSER)
            oDocument.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            If Not oTable Is Nothing Then oTable.Dispose()
            If Not oDocument Is Nothing Then oDocument.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Appends one message entry to the log table named _Screen in Log.xml, or does nothing when
    ''' the WriteToLog setting is 0. It never edits an existing row, so the table grows by one row
    ''' per call.
    ''' </summary>
    Public Sub WriteToLogFile(ByVal _sLoggedInUser As String, ByVal _sRemoteUser As String, ByVal _sDateTime As String, _
                           ByVal _sMessage As String, ByVal _Screen As String)
        Dim oRow As DataRow
        Dim oDocument As New DataSet
        Dim oTable As DataTable = Nothing
        Dim blnNewTable As Boolean
        If My.Settings.WriteToLog = 0 Then Exit Sub

        If Not System.IO.Directory.Exists(_CUserPath & "\PcMessenger") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\PcMessenger")
        End If
        If Not System.IO.Directory.Exists(_CUserPath & "\PcMessenger\Logs") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\PcMessenger\Logs")
        End If
        Dim fi As New FileInfo(MLOG)
        If Not fi.Exists Then
            WriteToFile(fi)
        Else
            If fi.Length = 0 Then
                WriteToFile(fi)
            End If
        End If
        fi = Nothing

        oDocument.ReadXml(MLOG)
        oTable = oDocument.Tables(_Screen)

        ' First entry for this table name: its four string columns are created here, and the table
        ' joins the set only after the row is in it.
        If IsNothing(oTable) Then
            oTable = New DataTable(_Screen)
            oTable.Columns.Add("LUser")
            oTable.Columns.Add("RUser")
            oTable.Columns.Add("DT")
            oTable.Columns.Add("MSG")
            blnNewTable = True
        End If
        Try
            oRow = oTable.NewRow()
            oRow.Item("LUser") = _sLoggedInUser
            oRow.Item("RUser") = _sRemoteUser
            oRow.Item("DT") = _sDateTime
            ' Line breaks become spaces so each entry stays on one line, then only the ends are
            ' trimmed; "a" & vbCrLf & "b" is stored as "a  b" with two spaces.
            oRow.Item("MSG") = Trim(Replace(Replace(_sMessage, vbLf, " "), vbCr, " "))
            oTable.Rows.Add(oRow)
            oTable.AcceptChanges()
        Catch ex As Exception
            oTable.RejectChanges()
            MsgBox(ex.Message & " Cannot add new row to Log file.")
        End Try
        If blnNewTable Then
            oDocument.Tables.Add(oTable)

        End If
        Try
            oDocument.WriteXml(MLOG)
            oDocument.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            If Not oTable Is Nothing Then oTable.Dispose()
            If Not oDocument Is Nothing Then oDocument.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Loads Message.xml into the shared dsMessage, seeding the file first. When no History table
    ''' is present, it creates one with eight string columns and writes the file at once.
    ''' WriteMessage writes the entire dsMessage back to the same path, so this load has to come
    ''' first or history already on disk is replaced by what is in memory.
    ''' </summary>
    Public Sub ReadMessage()

        If Not System.IO.Directory.Exists(_CUserPath & "\XML") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML")
        End If
        If Not System.IO.Directory.Exists(_CUserPath & "\XML\History") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML\History")
        End If
        Dim oTable As DataTable

        Dim fi As New FileInfo(MMESSAGE)
        If Not fi.Exists Then
            WriteToFile(fi)
        Else
            If fi.Length = 0 Then
                WriteToFile(fi)
            End If
        End If
        fi = Nothing

        ' ReadXml adds the file's rows to whatever dsMessage already holds, so calling this a
        ' second time loads the same rows again.
        dsMessage.ReadXml(MMESSAGE)
        oTable = dsMessage.Tables("History")

        If IsNothing(oTable) Then
            oTable = New DataTable("History")
            oTable.Columns.Add("User")
            oTable.Columns.Add("Message")
            oTable.Columns.Add("DateAndTime")
            oTable.Columns.Add("RHost")
            oTable.Columns.Add("RMSG")
            oTable.Columns.Add("RMark")
            oTable.Columns.Add("Attach")
            oTable.Columns.Add("MType")
            dsMessage.Tables.Add(oTable)
            dsMessage.WriteXml(MMESSAGE)
        End If
    End Sub
    ''' <summary>
    ''' Adds one history row to dsMessage and saves the whole set to Message.xml. With bRestore set,
    ''' the caller's sDateTime is kept and RMark is "1"; otherwise the current UTC time is stamped
    ''' and RMark is "0".
    ''' </summary>
    Public Sub WriteMessage(ByVal sRUser As String, ByVal sRHost As String, ByVal sDateTime As String, ByVal sMessage As String, _
                            ByVal sRtfMessage As String, ByVal sFileName As String, ByVal bRestore As Boolean, ByVal sMsgType As String)
        Dim oTable As DataTable = Nothing
        Dim oRow As DataRow
        Dim blnNewTable As Boolean
        oTable = dsMessage.Tables("History")

        ' Reached when ReadMessage did not run or found no History table; the table is built here
        ' and attached to dsMessage only after the row has been added.
        If IsNothing(oTable) Then
            oTable = New DataTable("History")
            oTable.Columns.Add("User")
            oTable.Columns.Add("Message")
            oTable.Columns.Add("DateAndTime")
            oTable.Columns.Add("RHost")
            oTable.Columns.Add("RMSG")
            oTable.Columns.Add("RMark")
            oTable.Columns.Add("Attach")
            oTable.Columns.Add("MType")
            blnNewTable = True
        End If

        Try
            oRow = oTable.NewRow
            ' UtcNow is formatted as yyyy-MM-ddTHH:mm:ss, 24-hour text with a literal T between
            ' date and time, which sorts in time order.
            Dim dt As DateTime = DateTime.UtcNow
            oRow.Item("User") = sRUser
            ' Only the plain text is flattened to one line; the RTF copy in RMSG keeps its line
            ' breaks and is only trimmed.
            oRow.Item("Message") = Trim(Replace(Replace(sMessage, vbLf, " "), vbCr, " "))
            If bRestore Then
                oRow.Item("DateAndTime") = sDateTime
            Else
                oRow.Item("DateAndTime") = dt.ToString("yyyy-MM-ddTHH:mm:ss")
            End If
            ' In Visual Basic a string compared with = Nothing is equal both when it is Nothing
            ' and when it is empty, so either case stores an empty string; the same holds for
            ' Attach and MType.
            oRow.Item("RHost") = IIf(sRHost = Nothing, "", sRHost)
            oRow.Item("RMSG") = Trim(sRtfMessage)
            oRow.Item("RMark") = IIf(bRestore, "1", "0")
            oRow.Item("Attach") = IIf(sFileName = Nothing, "", sFileName)
            oRow.Item("MType") = IIf(sMsgType = Nothing, "", sMsgType)
            oTable.Rows.Add(oRow)
            oTable.AcceptChanges()
            ' For a newly created table this write runs before the table belongs to dsMessage, so
            ' the row first reaches the file through the second write after the Try.
            dsMessage.WriteXml(MMESSAGE)
        Catch ex As Exception
            Dim i As Integer
            i = 0
            ' Each retry waits 8 seconds on the calling thread and writes the file again. After 25
            ' failed tries, about 200 seconds, the row is rejected and a message is shown.
            Do
                Try
                    Thread.Sleep(8000)
                    oTable.AcceptChanges()
                    dsMessage.WriteXml(MMESSAGE)
                    Exit Do
                Catch exa As Exception
                    i = i + 1
                    If i = 25 Then
                        oTable.RejectChanges()
                        MsgBox(ex.Message & " Cannot add new row to Message file.")
                        Exit Do
                    End If
                End Try
            Loop

        End Try
        If blnNewTable Then
            dsMessage.Tables.Add(oTable)
            dsMessage.WriteXml(MMESSAGE)
        End If
        Try
            oTable.Dispose()
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Returns every row of the first table in Profile.xml whose MACHINE equals user and machine
    ''' joined by a backslash and upper-cased. For user "abc" and machine "host1" the key is
    ''' "ABC\HOST1". It returns Nothing when the file, a table or a match is missing, or on any
    ''' error. The table is taken by position, not by the name Profile.
    ''' </summary>
    Public Function GetUserProfile(ByVal _Machine As String, ByVal _User As String) As DataRow()
        Dim oRows() As DataRow
        Dim oDocument As DataSet
        Try
            If File.Exists(MPROFILE) Then
                oDocument = New DataSet
                oDocument.ReadXml(MPROFILE)
                If oDocument.Tables.Count = 0 Then
                    Return Nothing
                End If

                ' The user comes before the machine in the key, the reverse of the parameter
                ' order. DataSet comparisons ignore case unless CaseSensitive is set, so stored
                ' values in any case still match.
                oRows = oDocument.Tables(0).Select("MACHINE='" & Replace(UCase(_User & "\" & _Machine), "'", "''") & "'")
                If oRows.Length <> 0 Then
                    Return oRows
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Appends a USER and MACHINE pair to the Profile table, creating the table on first use.
    ''' Nothing checks for an existing pair, so saving the same pair twice leaves two rows, and
    ''' GetUserProfile then returns both.
    ''' </summary>
    Public Function WriteToUserProfile(ByVal _NewUser As String, ByVal _Machine As String) As Boolean
        Dim oRow As DataRow
        Dim oDocument As New DataSet
        Dim oTable As DataTable
        Dim blnNewTable As Boolean = False
        oTable = Nothing

        If Not System.IO.Directory.Exists(_CUserPath & "\XML") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML")
        End If
        If Not System.IO.Directory.Exists(_CUserPath & "\XML\Settings") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML\Settings")
        End If

        Dim fi As New FileInfo(MPROFILE)
        If Not fi.Exists Then
            WriteToFile(fi)
        Else
            If fi.Length = 0 Then
                WriteToFile(fi)
            End If
        End If
        fi = Nothing
        oDocument.ReadXml(MPROFILE)
        oTable = oDocument.Tables("Profile")
        If Not IsNothing(oTable) Then
            '**********
            Try
                oRow = oTable.NewRow()
                oRow.Item("USER") = _NewUser
                oRow.Item("MACHINE") = _Machine
                oTable.Rows.Add(oRow)
                oTable.AcceptChanges()
            Catch ex As Exception
                oTable.RejectChanges()
                MsgBox(ex.Message & " Cannot change row to Profile file.")
            End Try
        Else
            Try
                blnNewTable = True
                oTable = New DataTable("Profile")
                oTable.Columns.Add("USER")
                oTable.Columns.Add("MACHINE")
                oRow = oTable.NewRow()
                oRow.Item("USER") = _NewUser
                oRow.Item("MACHINE") = _Machine
                oTable.Rows.Add(oRow)
                oTable.AcceptChanges()
            Catch ex As Exception
                oTable.RejectChanges()
                MsgBox(ex.Message & " Cannot add new row to Profile file.")
            End Try
        End If

        If blnNewTable Then
            oDocument.Tables.Add(oTable)
        End If
        Try
            oDocument.WriteXml(MPROFILE)
            oDocument.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            If Not oTable Is Nothing Then oTable.Dispose()
            If Not oDocument Is Nothing Then oDocument.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Each group is its own table in Group.xml, named after the group, and its first row holds the
    ''' USER value. When the old and new names match ignoring case, that row's USER is replaced in
    ''' place. Otherwise the old table's rows are cleared and a fresh table under the new name
    ''' receives a single row.
    ''' </summary>
    Public Function WriteToGroupFile(ByVal _OldGroup As String, ByVal _NewGroup As String, Optional ByVal _User As String = "") As Boolean
        Dim oRow As DataRow
        Dim oDocument As New DataSet
        Dim oTable As DataTable
        Dim blnNewTable As Boolean = False
        oTable = Nothing

        If Not System.IO.Directory.Exists(_CUserPath & "\XML") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML")
        End If
        If Not System.IO.Directory.Exists(_CUserPath & "\XML\Settings") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML\Settings")
        End If

        Dim fi As New FileInfo(MGROUP)
        If Not fi.Exists Then
            WriteToFile(fi)
        Else
            If fi.Length = 0 Then
                WriteToFile(fi)
            End If
        End If
        fi = Nothing
        oDocument.ReadXml(MGROUP)
        oTable = oDocument.Tables(_OldGroup)
        ' The in-place branch needs the old table to exist with at least one row, since it reads
        ' Rows(0) directly.
        If UCase(_OldGroup) = UCase(_NewGroup) Then
            blnNewTable = False
            oRow = oTable.Rows(0)
            oRow.BeginEdit()
            oRow.Item("USER") = _User
            oRow.EndEdit()
        Else
            ' Clearing leaves an empty table in the set; WriteXml writes no elements for a table
            ' without rows, so the old group name drops out of the file.
            If Not IsNothing(oTable) Then
                oTable.Clear()
            End If
            oTable = New DataTable(_NewGroup)
            oTable.Columns.Add("USER")
            blnNewTable = True
            Try
                oRow = oTable.NewRow()
                oRow.Item("USER") = _User
                oTable.Rows.Add(oRow)
                oTable.AcceptChanges()
            Catch ex As Exception
                oTable.RejectChanges()
                MsgBox(ex.Message & " Cannot add new row to Group file.")
            End Try
        End If

        ' Adding fails if the set already holds a table with exactly this name, and this call sits
        ' outside any Try, so the exception leaves the function.
        If blnNewTable Then
            oDocument.Tables.Add(oTable)
        End If
        Try
            oDocument.WriteXml(MGROUP)
            oDocument.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            If Not oTable Is Nothing Then oTable.Dispose()
            If Not oDocument Is Nothing Then oDocument.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Overwrites the file with an XML declaration and an empty Root element, the smallest document
    ''' ReadXml accepts; CreateText discards any earlier content.
    ''' </summary>
    Private Sub WriteToFile(ByVal fi As FileInfo)
        Dim sw As StreamWriter = fi.CreateText()
        sw.WriteLine("<?xml version=""1.0"" standalone=""yes""?>")
        sw.WriteLine("<Root/>")
        sw.Flush()
        sw.Close()
        fi = Nothing
    End Sub
    ''' <summary>
    ''' Builds a view over every entry of _CollUser with columns Host and User, upper-casing the
    ''' host. When a user name clashes with an existing entry, the clashing rows and the new row get
    ''' their host appended in brackets through SetUser, so same-named entries stay apart.
    ''' </summary>
    Public Function FillUser() As DataView
        Dim oUserEnum As System.Collections.IEnumerator
        Dim oRow As DataRow
        Dim gTable As DataTable
        Dim oRows() As DataRow

        oUserEnum = _CollUser.GetEnumerator()
        oUserEnum.Reset()

        gTable = New DataTable("Users")
        gTable.Columns.Add("Host")
        gTable.Columns.Add("User")
        While oUserEnum.MoveNext()
            oRow = gTable.NewRow()
            Dim sNewHost As String = DirectCast(oUserEnum.Current, AddValue).RemoteHost.ToUpper
            Dim sNewUser As String = DirectCast(oUserEnum.Current, AddValue).RemoteUser
            Dim sUpperUser As String = UCase(sNewUser)

            ' LIKE with a trailing % matches any existing User that starts with the new name,
            ' ignoring case. For example, "abc" on HOST1 is added plain. A later "abc" on HOST2
            ' matches it, so the first row becomes "abc[HOST1]" and the new one "abc[HOST2]".
            ' Being a prefix test, a later "ab" on HOST3 also matches those rows and is stored as
            ' "ab[HOST3]".
            oRows = gTable.Select("User like '" & Replace(sUpperUser, "'", "''") & "%'")
            If oRows.Length = 0 Then
                oRow("Host") = sNewHost
                oRow("User") = sNewUser
            Else
                For Each exRow As DataRow In oRows
                    Dim sExUser As String = exRow("User").ToString
                    ' A row whose User already contains its own Host counts as suffixed and is
                    ' left alone, so no row is suffixed twice.
                    If sExUser.IndexOf(exRow("Host")) < 0 Then
                        exRow.BeginEdit()
                        exRow("User") = SetUser(exRow("User"), exRow("Host"))
                        exRow.EndEdit()
                    End If
                Next
                oRow("Host") = sNewHost
                oRow("User") = SetUser(sNewUser, sNewHost)

            End If
            gTable.Rows.Add(oRow)
        End While

        ' The default view is ordered by User text, suffixes included; the underlying table keeps
        ' insertion order.
        Dim oView As DataView = gTable.DefaultView
        oView.Sort = "User ASC"
        Return oView
    End Function
    ''' <summary>
    ''' Lists each table of Group.xml as one row, with the table name as Group and the USER of its
    ''' first row as GUser. With no file, the empty view with both columns is returned. A table
    ''' without rows makes Rows(0) throw, and nothing here catches it.
    ''' </summary>
    Public Function FillGroup() As DataView
        Dim oDocument As New DataSet
        Dim gTable As New DataTable("Groups")
        Dim oTable As DataTable
        Dim oRow As DataRow
        Dim sGUser As String
        gTable.Columns.Add("Group")
        gTable.Columns.Add("GUser")
        If File.Exists(MGROUP) Then
            oDocument.ReadXml(MGROUP)
            If Not IsNothing(oDocument) Then
                For Each oTable In oDocument.Tables
                    sGUser = oTable.Rows(0).Item("USER").ToString
                    oRow = gTable.NewRow()
                    oRow.Item("Group") = oTable.TableName
                    If sGUser = "" Then
                        oRow.Item("GUser") = ""
                    Else
                        oRow.Item("GUser") = sGUser
                    End If
                    gTable.Rows.Add(oRow)
                Next
            End If
            Return gTable.DefaultView
        Else
            Return gTable.DefaultView
        End If
    End Function
    ''' <summary>
    ''' Fills a new imageList from the small image files in the smiley folder under the program
    ''' folder, creating the folder when absent. Each image is scaled to 19 by 19 pixels at 24-bit
    ''' depth, and the colour (255, 0, 255) is treated as transparent.
    ''' </summary>
    Public Function LoadImages() As Integer
        Dim count As Integer = 0
        If Not System.IO.Directory.Exists(_StartupPath & "\smiley") Then
            System.IO.Directory.CreateDirectory(_StartupPath & "\smiley")
        End If
        ' Create a new instance of ImageList.
        imageList = New ImageList()

        ' Image list must be created before the below initialization was possible.
        '   Consider and checks the frome lenght during image load.

        ' Assign values to some optional properties.
        imageList.ImageSize = New Size(19, 19)
        imageList.ColorDepth = ColorDepth.Depth24Bit
        imageList.TransparentColor = Color.FromArgb(255, 0, 255)

        ' Load images from smiley folder.
        For Each Filename As String In Directory.GetFiles(_StartupPath & "\smiley")
            Dim oInfo As New FileInfo(Filename)
            ' Extensions are compared upper-cased against this list, and files over 5000 bytes are
            ' skipped; a ".Png" file passes, while a 6000-byte GIF does not.
            If Array.IndexOf(".GIF|.JPG|.BMP|.ICO|.PNG|.TIF|.JPEG".Split("|"c), oInfo.Extension.ToUpper) <> -1 AndAlso oInfo.Length <= 5000 Then
                imageList.Images.Add(New Bitmap(IO.Path.GetFullPath(Filename), True))
            End If
            ' The count rises for every file in the folder, loaded or skipped, so the result is
            ' the number of files seen rather than images added.
            count = count + 1
        Next
        Return count
    End Function
    ''' <summary>
    ''' Strips the bracketed host that SetUser appends, so "abc[HOST1]" gives "abc". A name without
    ''' a bracket, or one starting with "[" at index 0, is returned unchanged.
    ''' </summary>
    Public Function GetUser(ByVal sUser As String) As String
        If sUser.IndexOf("[") > 0 Then
            Return sUser.Split(New Char() {"["}).GetValue(0)
        Else
            Return sUser
        End If
    End Function
    ''' <summary>
    ''' Appends the machine in square brackets; "abc" and "HOST1" give "abc[HOST1]", which GetUser
    ''' reverses.
    ''' </summary>
    Public Function SetUser(ByVal sUser As String, ByVal sMachine As String) As String
        Return sUser & "[" & sMachine & "]"
    End Function
    ''' <summary>
    ''' Stores the port in the PORT column of the first row of the table named _Screen in
    ''' Settings.xml. When the table is absent, it is created with one row; when an existing table
    ''' lacks the column, the column is added.
    ''' </summary>
    Public Sub WriteToNetworkSettings(ByVal _Screen As String, ByVal _sPort As String)
        Dim oRow As DataRow
        Dim oDocument As New DataSet
        Dim oTable As DataTable
        Dim blnNewTable As Boolean = False
        oTable = Nothing

        If Not System.IO.Directory.Exists(_CUserPath & "\XML") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML")
        End If
        If Not System.IO.Directory.Exists(_CUserPath & "\XML\Settings") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML\Settings")
        End If

        Dim fi As New FileInfo(MUSER)
        If Not fi.Exists Then
            WriteToFile(fi)
        Else
            If fi.Length = 0 Then
                WriteToFile(fi)
            End If
        End If
        fi = Nothing
        oDocument.ReadXml(MUSER)
        oTable = oDocument.Tables(_Screen)

        If IsNothing(oTable) Then
            oTable = New DataTable(_Screen)
            oTable.Columns.Add("PORT")
            Try
                oRow = oTable.NewRow()
                If Not oTable.Columns.Contains("PORT") Then oTable.Columns.Add("PORT")
                oRow.Item("PORT") = _sPort
                oTable.Rows.Add(oRow)
                oTable.AcceptChanges()
            Catch ex As Exception
                oTable.RejectChanges()
                MsgBox(ex.Message & " Cannot add new row to Networking file.")
            End Try
            oDocument.Tables.Add(oTable)
        Else
            ' An existing table is expected to hold a row, since Rows(0) is read without a check.
            oRow = oTable.Rows(0)
            oRow.BeginEdit()
            If Not oTable.Columns.Contains("PORT") Then oTable.Columns.Add("PORT")
            oRow.Item("PORT") = _sPort
            oRow.EndEdit()
        End If
        Try
            oDocument.WriteXml(MUSER)
            oDocument.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            If Not oTable Is Nothing Then oTable.Dispose()
            If Not oDocument Is Nothing Then oDocument.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Saves the spell-check options as one row of the table named DTable in Settings.xml. Booleans
    ''' go into string columns, so they are kept as "True" or "False". If none of the three
    ''' dictionaries is selected, the US one is switched on first, so at least one is stored as
    ''' True.
    ''' </summary>
    Public Sub WriteToDictionarySettings(ByVal DTable As String, ByVal CSType As Boolean, ByVal Suggest As Boolean, ByVal IgnoreU As Boolean, ByVal IgnoreNo As Boolean,
                                         ByVal IgnoreIAdd As Boolean, ByVal SetDcDict As Boolean, ByVal DcDPath As String, ByVal blnUKDict As Boolean, ByVal blnUSDict As Boolean, ByVal blnSpanDict As Boolean)
        If Not System.IO.Directory.Exists(_CUserPath & "\XML") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML")
        End If
        If Not System.IO.Directory.Exists(_CUserPath & "\XML\Settings") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML\Settings")
        End If

        Dim oRow As DataRow
        Dim oDocument As DataSet
        Dim oTable As DataTable
        Dim fi As New FileInfo(MUSER)
        If Not fi.Exists Then
            WriteToFile(fi)
        Else
            If fi.Length = 0 Then
                WriteToFile(fi)
            End If
        End If
        fi = Nothing

        If Not blnUKDict AndAlso Not blnUSDict AndAlso Not blnSpanDict Then
            blnUSDict = True
        End If

        oDocument = New DataSet
        oDocument.ReadXml(MUSER)
        oTable = oDocument.Tables(DTable)

        If IsNothing(oTable) Then

            oTable = New DataTable(DTable)
            oTable.Columns.Add("CSTYPE")
            oTable.Columns.Add("SUGG")
            oTable.Columns.Add("IU")
            oTable.Columns.Add("INO")
            oTable.Columns.Add("IIADD")
            oTable.Columns.Add("SDCD")
            oTable.Columns.Add("DCDPATH")
            oTable.Columns.Add("UKDICT")
            oTable.Columns.Add("USDICT")
            oTable.Columns.Add("SPANDICT")
            Try
                oRow = oTable.NewRow()
                oRow.Item("CSTYPE") = CSType
                oRow.Item("SUGG") = Suggest
                oRow.Item("IU") = IgnoreU
                oRow.Item("INO") = IgnoreNo
                oRow.Item("IIADD") = IgnoreIAdd
                oRow.Item("SDCD") = SetDcDict
                oRow.Item("DCDPATH") = DcDPath
                oRow.Item("UKDICT") = blnUKDict
                oRow.Item("USDICT") = blnUSDict
                oRow.Item("SPANDICT") = blnSpanDict
                oTable.Rows.Add(oRow)
                oTable.AcceptChanges()
            Catch ex As Exception
                oTable.RejectChanges()
                MsgBox("Can't Seve Spelling Settings...", MsgBoxStyle.Information)
            End Try
            oDocument.Tables.Add(oTable)
        Else
            oRow = oTable.Rows(0)
            oRow.BeginEdit()
            ' Only a table with no columns at all gets the full set here; the three dictionary
            ' columns are checked one by one below, so a table that has the other seven but lacks
            ' these still receives them.
            If oTable.Columns.Count <= 0 Then
                oTable.Columns.Add("CSTYPE")
                oTable.Columns.Add("SUGG")
                oTable.Columns.Add("IU")
                oTable.Columns.Add("INO")
                oTable.Columns.Add("IIADD")
                oTable.Columns.Add("SDCD")
                oTable.Columns.Add("DCDPATH")
                oTable.Columns.Add("UKDICT")
                oTable.Columns.Add("USDICT")
                oTable.Columns.Add("SPANDICT")
            End If
            oRow.Item("CSTYPE") = CSType
            oRow.Item("SUGG") = Suggest
            oRow.Item("IU") = IgnoreU
            oRow.Item("INO") = IgnoreNo
            oRow.Item("IIADD") = IgnoreIAdd
            oRow.Item("SDCD") = SetDcDict
            oRow.Item("DCDPATH") = DcDPath
            If Not oTable.Columns.Contains("UKDICT") Then
                oTable.Columns.Add("UKDICT")
            End If
            If Not oTable.Columns.Contains("USDICT") Then
                oTable.Columns.Add("USDICT")
            End If
            If Not oTable.Columns.Contains("SPANDICT") Then
                oTable.Columns.Add("SPANDICT")
            End If
            oRow.Item("UKDICT") = blnUKDict
            oRow.Item("USDICT") = blnUSDict
            oRow.Item("SPANDICT") = blnSpanDict
            oRow.EndEdit()
        End If
        Try
            oTable.AcceptChanges()
            oDocument.AcceptChanges()
            oDocument.WriteXml(MUSER)
        Catch ex As Exception
            Throw ex
        Finally
            oDocument.Dispose()
            oTable.Dispose()
            oRow = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Saves the general options as the single row of the table named _Screen in Settings.xml,
    ''' either creating the table or overwriting row 0. RECMSGSTYLE is added when missing, so a
    ''' table holding only the other ten columns still takes the new value.
    ''' </summary>
    Public Sub WriteToSettingFile(ByVal _Screen As String, ByVal _sClose As String, ByVal _bMinOnExit As Boolean, ByVal _bShowRecMessage As String, _
                              ByVal _bShowPopup As String, ByVal _bWriteToLog As String, ByVal _sFontSize As String, ByVal _bUserlist As String, _
                              ByVal _bStartMin As Boolean, ByVal _sFontName As String, ByVal _sSoundFile As String, ByVal _bRecMsgStyle As Boolean)
        Dim oRow As DataRow
        Dim oDocument As New DataSet
        Dim oTable As DataTable
        Dim blnNewTable As Boolean = False
        oTable = Nothing

        If Not System.IO.Directory.Exists(_CUserPath & "\XML") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML")
        End If
        If Not System.IO.Directory.Exists(_CUserPath & "\XML\Settings") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML\Settings")
        End If

        Dim fi As New FileInfo(MUSER)
        If Not fi.Exists Then
            WriteToFile(fi)
        Else
            If fi.Length = 0 Then
                WriteToFile(fi)
            End If
        End If
        fi = Nothing
        oDocument.ReadXml(MUSER)
        oTable = oDocument.Tables(_Screen)
        If IsNothing(oTable) Then
            oTable = New DataTable(_Screen)
            oTable.Columns.Add("FCLOSE")
            oTable.Columns.Add("FEXIT")
            oTable.Columns.Add("POPUP")
            oTable.Columns.Add("MSG")
            oTable.Columns.Add("FLOG")
            oTable.Columns.Add("FSIZE")
            oTable.Columns.Add("VUSER")
            oTable.Columns.Add("SMIN")
            oTable.Columns.Add("FNAME")
            oTable.Columns.Add("SFILE")
            oTable.Columns.Add("RECMSGSTYLE")
            Try
                oRow = oTable.NewRow()
                ' Arguments reach columns by these pairings rather than by position: the fourth
                ' argument goes to MSG and the fifth to POPUP.
                oRow.Item("FCLOSE") = _sClose
                oRow.Item("FEXIT") = _bMinOnExit
                oRow.Item("POPUP") = _bShowPopup
                oRow.Item("MSG") = _bShowRecMessage
                oRow.Item("FLOG") = _bWriteToLog
                oRow.Item("FSIZE") = _sFontSize
                oRow.Item("VUSER") = _bUserlist
                oRow.Item("SMIN") = _bStartMin
                oRow.Item("FNAME") = _sFontName
                oRow.Item("SFILE") = _sSoundFile
                If Not oTable.Columns.Contains("RECMSGSTYLE") Then
                    oTable.Columns.Add("RECMSGSTYLE")
                End If
                oRow.Item("RECMSGSTYLE") = _bRecMsgStyle
                oTable.Rows.Add(oRow)
                oTable.AcceptChanges()
            Catch ex As Exception
                oTable.RejectChanges()
                MsgBox(ex.Message & " Cannot add new row to setting file.")
            End Try
            oDocument.Tables.Add(oTable)
        Else
            ' An existing table is expected to have a row 0 and the ten columns other than
            ' RECMSGSTYLE; assigning to a column that is absent throws.
            oRow = oTable.Rows(0)
            oRow.BeginEdit()
            oRow.Item("FCLOSE") = _sClose
            oRow.Item("FEXIT") = _bMinOnExit
            oRow.Item("POPUP") = _bShowPopup
            oRow.Item("MSG") = _bShowRecMessage
            oRow.Item("FLOG") = _bWriteToLog
            oRow.Item("FSIZE") = _sFontSize
            oRow.Item("VUSER") = _bUserlist
            oRow.Item("SMIN") = _bStartMin
            oRow.Item("FNAME") = _sFontName
            oRow.Item("SFILE") = _sSoundFile
            If Not oTable.Columns.Contains("RECMSGSTYLE") Then
                oTable.Columns.Add("RECMSGSTYLE")
            End If
            oRow.Item("RECMSGSTYLE") = _bRecMsgStyle
            oRow.EndEdit()
        End If
        Try
            oDocument.WriteXml(MUSER)
            oDocument.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            If Not oTable Is Nothing Then oTable.Dispose()
            If Not oDocument Is Nothing Then oDocument.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Saves the logging options, including a schedule and a log folder, as the single row of the
    ''' table named _Screen in Settings.xml, creating the table or overwriting row 0 like the other
    ''' settings writers.
    ''' </summary>
    Public Sub WriteToLoggingFile(ByVal _Screen As String, ByVal _bIMessage As Boolean, ByVal _bSMessage As String, _
                                  ByVal _sSchedule As String, ByVal _sLogLocation As String)
        Dim oRow As DataRow
        Dim oDocument As New DataSet
        Dim oTable As DataTable
        Dim blnNewTable As Boolean = False
        oTable = Nothing

        If Not System.IO.Directory.Exists(_CUserPath & "\XML") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML")
        End If
        If Not System.IO.Directory.Exists(_CUserPath & "\XML\Settings") Then
            System.IO.Directory.CreateDirectory(_CUserPath & "\XML\Settings")
        End If

        Dim fi As New FileInfo(MUSER)
        If Not fi.Exists Then
            WriteToFile(fi)
        Else
            If fi.Length = 0 Then
                WriteToFile(fi)
            End If
        End If
        fi = Nothing
        oDocument.ReadXml(MUSER)
        oTable = oDocument.Tables(_Screen)
        If IsNothing(oTable) Then
            oTable = New DataTable(_Screen)
            oTable.Columns.Add("IMSG")
            oTable.Columns.Add("SMSG")
            oTable.Columns.Add("SCH")
            oTable.Columns.Add("FLOC")
            Try
                oRow = oTable.NewRow()
                oRow.Item("IMSG") = _bIMessage
                oRow.Item("SMSG") = _bSMessage
                oRow.Item("SCH") = _sSchedule
                oRow.Item("FLOC") = _sLogLocation
                oTable.Rows.Add(oRow)
                oTable.AcceptChanges()
            Catch ex As Exception
                oTable.RejectChanges()
                MsgBox(ex.Message & " Cannot add new row to setting file.")
            End Try
            oDocument.Tables.Add(oTable)
        Else
            oRow = oTable.Rows(0)
            oRow.BeginEdit()
            oRow.Item("IMSG") = _bIMessage
            oRow.Item("SMSG") = _bSMessage
            oRow.Item("SCH") = _sSchedule
            oRow.Item("FLOC") = _sLogLocation
            oRow.EndEdit()
        End If
        Try
            oDocument.WriteXml(MUSER)
            oDocument.Dispose()
        Catch ex As Exception
            Throw ex
        Finally
            If Not oTable Is Nothing Then oTable.Dispose()
            If Not oDocument Is Nothing Then oDocument.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Computes today's week of the year with weeks running Monday to Sunday, limited to 1 through
    ''' 52; 0 comes back only if an exception occurs.
    ''' </summary>
    Private Function Weeknumber() As Integer
        Dim dtToday As DateTime
        dtToday = DateTime.Today
        Dim intDayIndex As Integer = dtToday.DayOfYear
        ' DayOfWeek counts Sunday as 0, so Sunday gives -1 here and the start value lands one past
        ' today's day of year. A Monday on day 8 gives start 8, floor(8/7) = 1, plus 1, so week 2.
        ' The Sunday on day 14 gives start 15 and floor 2 with no increment, so also week 2.
        Dim intWeekDay As Integer = dtToday.DayOfWeek - 1
        Dim intStartDate As Integer = intDayIndex - intWeekDay
        Dim intWeekNumber As Integer
        Try
            intWeekNumber = Math.Floor(intStartDate / 7)
            If dtToday.DayOfWeek >= DayOfWeek.Monday Then
                intWeekNumber = intWeekNumber + 1
            End If
            ' Results of 53 or more become 52; a Sunday on day 1 computes start 2 and week 0,
            ' which becomes 1 below.
            If intWeekNumber >= 53 Then
                intWeekNumber = 52
            End If
            If intWeekNumber <= 0 Then
                intWeekNumber = 1
            End If
            Return intWeekNumber
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Seeds a history log whose root is Log, so Messages elements can be appended under
    ''' DocumentElement.
    ''' </summary>
    Private Sub SeedLogHistoryFile(ByVal fi As FileInfo)
        Dim dt As DateTime = DateTime.UtcNow()
        Dim sw As StreamWriter = fi.CreateText()
        sw.WriteLine("<?xml version=""1.0"" standalone=""yes""?>")
        sw.WriteLine("<Log></Log>")
        sw.Flush()
        sw.Close()
        fi = Nothing
    End Sub
    ''' <summary>
    ''' Appends one message as a Messages element to a log file in sFileLocation, named according to
    ''' the schedule in sSchedule. The file is seeded with an empty Log root when missing or empty.
    ''' Nothing is written if the folder does not exist, and any failure is shown in a message box
    ''' with the message left unlogged.
    ''' </summary>
    Public Sub WriteToLogHistoryFile(ByVal _sFromUser As String, ByVal _sToUser As String, ByVal _sMessage As String, _
                              ByVal _sRtfMessage As String, ByVal _sAttachment As String, ByVal _sMsgType As String)
        Dim oElement As XmlElement
        Dim oDateAndTime As XmlElement
        Dim dtNow As DateTime
        Dim oFrom As XmlElement
        Dim fi As FileInfo
        Dim oMessage As XmlElement
        Dim lSizeLimitKB As Long
        Dim oRtfMessage As XmlElement
        Dim xmldoc As XmlDocument
        Dim oRoot As XmlNode
        Dim oField As XmlElement
        Try
            If Not System.IO.Directory.Exists(sFileLocation) Then
                Exit Sub
            End If
            Dim sLogFileName As String = ""
            Dim sFileOption As String() = sSchedule.Split(New Char() {"|"})
            Dim sDuration As String = sFileOption(0)
            ' The schedule has the form "kind|limit". lSizeLimitKB is read before the length check,
            ' so a schedule with no "|" throws here and ends in the message box below. A limit
            ' that is not a number throws the same way. With more than two parts, nothing is
            ' written.
            lSizeLimitKB = sFileOption(1)
            Dim iIndex As Integer
            If sFileOption.Length = 2 Then
                If sDuration = "M" Then
                    ' Kind M gives one file per month, named pclog-<user>-MM-yyyy.xml from the
                    ' local date.
                    sLogFileName = "pclog-" & _LocalUser & "-" & Date.Today.ToString("MM") & "-" & Date.Today.ToString("yyyy") & ".xml"
                ElseIf sDuration = "W" Then
                    ' Kind W gives one file per week, named pclog-<user>-w<week>-yyyy.xml from
                    ' Weeknumber, so a new year restarts at w1 in a new file.
                    sLogFileName = "pclog-" & _LocalUser & "-w" & Weeknumber() & "-" & Date.Today.ToString("yyyy") & ".xml"
                Else
                    ' Any other kind rotates by size among pclog-<user>-1.xml to -100.xml.
                    ' Scanning down from 100, the first existing file over the limit makes the
                    ' next number the target, and files under the limit are passed over. If none
                    ' is over, the loop ends on 1. With a limit of 500, -1 at 520000 bytes is 508
                    ' KB, so -2 is chosen; once -2 also exceeds 500 KB, -3 is chosen.
                    For iIndex = 100 To 1 Step -1
                        sLogFileName = "pclog-" & _LocalUser & "-" & iIndex & ".xml"
                        If System.IO.File.Exists(sFileLocation & sLogFileName) Then
                            Dim oInfo As New FileInfo(sFileLocation & sLogFileName)
                            ' CInt rounds to the nearest kilobyte, so 512500 bytes, about 500.49
                            ' KB, counts as 500 and is not over a limit of 500.
                            If CInt(oInfo.Length / 1024) > lSizeLimitKB Then
                                sLogFileName = "pclog-" & _LocalUser & "-" & (iIndex + 1) & ".xml"
                                Exit For
                            End If
                        End If

                    Next

                End If
            Else
                Exit Sub
            End If
            ' sFileLocation is joined to the name without adding a separator, so it has to end
            ' with one.
            sLogFileName = sFileLocation & sLogFileName


            fi = New FileInfo(sLogFileName)
            If Not fi.Exists Then
                SeedLogHistoryFile(fi)
            Else
                If fi.Length = 0 Then
                    SeedLogHistoryFile(fi)
                End If
            End If
            fi = Nothing
            xmldoc = New XmlDocument
            xmldoc.Load(sLogFileName)


            ' The seeded root is Log; each call reloads the file, appends one more Messages child
            ' and saves the whole document again.
            oRoot = xmldoc.DocumentElement


            dtNow = DateTime.UtcNow()


            oElement = xmldoc.CreateElement("Messages")
            oRoot.AppendChild(oElement)

            oDateAndTime = xmldoc.CreateElement("DateAndTime")
            ' Format "s" with invariant info gives yyyy-MM-ddTHH:mm:ss regardless of the user's
            ' culture settings.
            oDateAndTime.InnerText = dtNow.ToString("s", DateTimeFormatInfo.InvariantInfo)
            oElement.AppendChild(oDateAndTime)

            oFrom = xmldoc.CreateElement("From")
            oFrom.InnerText = _sFromUser
            oElement.AppendChild(oFrom)

            oField = xmldoc.CreateElement("To")
            oField.InnerText = _sToUser
            oElement.AppendChild(oField)

            oMessage = xmldoc.CreateElement("Message")
            ' InnerText values are escaped when saved, so < or & in a message stays text and does
            ' not break the document.
            oMessage.InnerText = _sMessage
            oElement.AppendChild(oMessage)

            oRtfMessage = xmldoc.CreateElement("RMSG")
            oRtfMessage.InnerText = _sRtfMessage
            oElement.AppendChild(oRtfMessage)

            oField = xmldoc.CreateElement("Attach")
            oField.InnerText = _sAttachment
            oElement.AppendChild(oField)

            oField = xmldoc.CreateElement("MType")
            oField.InnerText = _sMsgType
            oElement.AppendChild(oField)
            xmldoc.Save(sLogFileName)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Writes the RTF text to a file in Inbox or Sent under the program folder, named from the
    ''' local time to the second. It returns that path relative to the program folder, as
    ''' \Inbox\&lt;stamp&gt;.rtf or \Sent\&lt;stamp&gt;.rtf, or Nothing on any failure.
    ''' </summary>
    Public Function SaveMessageRTF(ByVal _sMsg As String, ByVal _Inbox As Boolean) As String
        Dim _oFolder As String
        Dim _oFile As String
        Try
            If _Inbox Then
                _oFolder = "\Inbox"
            Else
                _oFolder = "\Sent"
            End If
            ' The stamp is month, day, year and 24-hour time; two saves into the same folder
            ' within one second get the same name, and the second replaces the first because
            ' StreamWriter overwrites an existing file.
            _oFile = Format(Now, "MMddyyyyHHmmss")

            If Not System.IO.Directory.Exists(_StartupPath & _oFolder) Then
                System.IO.Directory.CreateDirectory(_StartupPath & _oFolder)
            End If
            Dim file As StreamWriter
            file = New StreamWriter(_StartupPath & _oFolder & "\" & _oFile & ".rtf")
            file.WriteLine(_sMsg)
            _sMsg = ""
            file.Flush()
            file.Close()
            file.Dispose()

            Return _oFolder & "\" & _oFile & ".rtf"
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Uses the same naming scheme as SaveMessageRTF, but for the draft folder. The returned path
    ''' is \draft\&lt;stamp&gt;.rtf, and a failure yields an empty string rather than Nothing, so
    ''' callers test for "" here.
    ''' </summary>
    Public Function SaveDraft(ByVal _dmsg As String) As String
        Dim _dFolder As String
        Dim _dFile As String
        Try
            _dFolder = "\draft\"
            _dFile = Format(Now, "MMddyyyyHHmmss")

            If Not System.IO.Directory.Exists(_StartupPath & _dFolder) Then
                System.IO.Directory.CreateDirectory(_StartupPath & _dFolder)
            End If
            Dim file As StreamWriter
            file = New StreamWriter(_StartupPath & _dFolder & _dFile & ".rtf")
            file.WriteLine(_dmsg)
            _dmsg = ""
            file.Flush()
            file.Close()
            file.Dispose()
            Return _dFolder & _dFile & ".rtf"
        Catch ex As Exception
            Return ""
        End Try

    End Function
End Module
