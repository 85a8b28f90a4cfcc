' Polls a DMR repeater monitor web page on a timer, parses its activity table and raises a chosen
' alert when a watched radio ID, callsign, repeater or talk group appears with a time later than
' the last one alerted. TmrScan_Tick picks the search column and text from the radio buttons and
' hands them to PerformCheck. PerformCheck downloads the page into a scan table and optionally
' passes it to BuildContacts for the contacts CSV. It then compares the first match against
' LastSeenDateTime and, once Form1_Shown has cleared initializing, prepends unseen rows to
' DtMonitor with details looked up from the RadioID user API. Settings are read from a key=value
' text file in the common application data folder on load and written back on close.
Imports System.Net

Public Class Form1
  ''' <summary>
  ''' Poll period in seconds, kept at 5 or more by TxtSeconds_TextChanged and multiplied by 1000 for
  ''' tmrScan.
  ''' </summary>
  Private ScanInterval As Integer
  ''' <summary>
  ''' Time of the match that last raised an alert; only a later match time raises another.
  ''' InitLastSeen resets it to an early fixed value.
  ''' </summary>
  Private LastSeenDateTime As DateTime

  Private LogFilename As String
  Private AppSettingsFilename As String
  Private ContactsFilename As String

  ''' <summary>
  ''' In-memory copy of the contacts CSV that BuildContacts searches to skip IDs already written. It
  ''' is reloaded whenever the contacts file name changes and extended by AppendContactsData.
  ''' </summary>
  Private DtContacts As DataTable
  ''' <summary>
  ''' Rows shown in the activity grid, with each scan's new entries inserted at the top; the Floor
  ''' column is the key that keeps an entry from being added twice.
  ''' </summary>
  Private DtMonitor As DataTable

  ''' <summary>
  ''' Stays True until Form1_Shown, so scans triggered while settings load can still alert but do
  ''' not fill the activity grid.
  ''' </summary>
  Private initializing As Boolean = True

  Private ReadOnly RadioID_API_URI As String = "https://www.radioid.net/api/dmr/"             ' user/?id=0000000
  ''' <summary>
  ''' Created once and reused by dgvMonitor_CellFormatting for every highlighted cell rather than
  ''' built on each formatting call.
  ''' </summary>
  Private ReadOnly BoldCallsignFont As New Font("Tahoma", 9, FontStyle.Bold)

  ''' <summary>
  ''' All steps share one Try, so a failure in any of them skips every later step, including
  ''' starting tmrScan.
  ''' </summary>
  Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
    Try
      Me.Text = "DMR Alert by WELNEVEL " & " v" & GetAppVersion()
      ColouredBorderOn(Me, &H70CC70)

      InitLastSeen()

      ' Built before GetAppSettings so that restored ColWidth entries find their grid columns.
      DtMonitor = InitMonitorDataTable()

      'Tooltips
      Dim toolTip1 = New ToolTip(Me.components) With {.ForeColor = Color.Black}
      toolTip1.SetToolTip(LblVKDMR, "http://rpt.vkdmr.com/ipsc/#")
      toolTip1.SetToolTip(btnWhoIs, "radioid.net lookup")
      toolTip1.SetToolTip(picBSC, vbCrLf & "Author: Alex Sample WELNEVEL" & vbCrLf & StrDup(38, "_") & vbCrLf & vbCrLf &
                                  "Example Radio" & vbCrLf &
                                  "Apps Group" & vbCrLf &
                                  StrDup(38, "_") & vbCrLf & vbCrLf &
                                  "Contact: operator@mail.example" & vbCrLf & " ")
      toolTip1.SetToolTip(dgvMonitor, "DoubleClick to show location")
      '---------------------

      AppSettingsFilename = GetAppSettingsPath("WELNEVEL-Apps", "DMRAlerts_Settings.txt")
      ' Loading settings sets text boxes and check boxes, which fires their change handlers: the
      ' scan interval is applied, the contacts file is loaded, and a checked monitor box starts a
      ' scan while initializing is still True.
      GetAppSettings()
      ' Called directly to lay the controls out for the restored form size.
      Form1_Resize(Nothing, Nothing)

      tmrScan.Enabled = True

    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' A failure while saving is swallowed, and the close is not cancelled.
  ''' </summary>
  Private Sub Form1_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    Try
      SaveAppSettings()
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Order matters: the grid is sized first, then the labels centred or aligned on it, then
  ''' txtSound, whose width the other text boxes copy and whose buttons set the columns the other
  ''' buttons line up with.
  ''' </summary>
  Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    Try
      dgvMonitor.Size = New Size(Me.ClientSize.Width - 45, Me.ClientSize.Height - 365)
      ' Centres the label over the grid; with the grid at Left 10 and Width 400 and a label 100
      ' wide, Left becomes 10 + 150 = 160.
      lblReadingData.Location = New Point(dgvMonitor.Left + (dgvMonitor.Width - lblReadingData.Width) / 2, dgvMonitor.Top + (dgvMonitor.Height - lblReadingData.Height) / 2)
      ' Right-aligns the record count with the grid's right edge.
      lblRecordCount.Left = dgvMonitor.Left + (dgvMonitor.Width - lblRecordCount.Width)

      GroupBox2.Width = Me.ClientSize.Width - GroupBox2.Left - 22
      GroupBox4.Width = Me.ClientSize.Width - GroupBox4.Left - 22
      txtSound.Width = GroupBox2.Left + GroupBox2.Width - 755
      btnBrowseSound.Left = txtSound.Right + 10
      btnSoundTest.Left = btnBrowseSound.Right + 10

      txtLogFile.Width = txtSound.Width
      btnBrowseLog.Left = btnBrowseSound.Left
      btnViewLog.Left = btnSoundTest.Left

      txtSMS.Width = txtSound.Width
      btnSetupSMS.Left = btnBrowseSound.Left

      txtEmail.Width = txtSound.Width
      btnSetupEmail.Left = btnSetupSMS.Left

      txtContactsFilename.Width = txtSound.Width
      btnBrowseContacts.Left = btnBrowseSound.Left
      btnViewContacts.Left = btnSoundTest.Left

      picBSC.Left = dgvMonitor.Right - picBSC.Width
      Me.Refresh()
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' The grid stays hidden for the whole drag, so it is not redrawn at every intermediate size;
  ''' ResizeEnd shows it again.
  ''' </summary>
  Private Sub Form1_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
    Try
      dgvMonitor.Visible = False
    Catch ex As Exception
    End Try
  End Sub

  Private Sub Form1_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
    Try
      dgvMonitor.Visible = True
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Resets alert state: the early fixed time makes the next match count as new, the text is
  ''' cleared, and the fade counter in tmrLastSeen.Tag restarts from zero in the alert colour.
  ''' </summary>
  Private Sub InitLastSeen()
    Try
      LastSeenDateTime = CDate("3-Jan-1958 09:15")
      txtLastSeen.Clear()
      tmrLastSeen.Tag = 0
      txtLastSeen.ForeColor = Color.Firebrick
      ' Turning the timer off and on restarts its interval, so the first fade step comes a full
      ' interval after the reset.
      tmrLastSeen.Enabled = False
      tmrLastSeen.Enabled = True
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Builds the activity table with string columns and binds it to the grid. The local table
  ''' shadows the field and is assigned to it by Form1_Load.
  ''' </summary>
  Private Function InitMonitorDataTable() As DataTable
    Dim DtMonitor As New DataTable()
    Try
      Dim FieldNames() As String = Split("Date Time,Callsign,Firstname,Surname,City,State,Country,ID,TS,TG,Sec,Rptr Call,Rptr ID,Remarks,Floor", ",")
      ' Widths are applied by position, so this array must match FieldNames in length and order.
      Dim ColWidth() As Integer = {135, 67, 76, 77, 100, 89, 81, 68, 32, 44, 43, 65, 68, 200, 0}
      Dim ColCount As Integer = FieldNames.Length
      For c As Integer = 0 To ColCount - 1
        DtMonitor.Columns.Add(FieldNames(c), GetType(String))
      Next

      dgvMonitor.DataSource = DtMonitor
      For i As Integer = 0 To ColCount - 1
        dgvMonitor.Columns(i).Width = ColWidth(i)
      Next

    Catch ex As Exception
    End Try
    Return DtMonitor
  End Function

  ''' <summary>
  ''' Returns Major.Minor.Build from the assembly version, dropping the revision; the fixed fallback
  ''' is used only if reading the version throws.
  ''' </summary>
  Private Function GetAppVersion() As String
    Try
      Dim v As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
      Return v.Major.ToString + "." + v.Minor.ToString + "." + v.Build.ToString
    Catch ex As Exception
      Return "1.0.0.0"
    End Try
  End Function


  ''' <summary>
  ''' Val reads the leading number, and empty or non-numeric text gives 0. Anything up to 5 is
  ''' raised to 5, so "3" and "abc" both give a 5000 ms interval and "20" gives 20000 ms. Disabling
  ''' first restarts the countdown at the new interval.
  ''' </summary>
  Private Sub TxtSeconds_TextChanged(sender As Object, e As EventArgs) Handles txtSeconds.TextChanged
    Try
      tmrScan.Enabled = False
      ScanInterval = Val(txtSeconds.Text)
      If ScanInterval <= 5 Then ScanInterval = 5
      tmrScan.Interval = 1000 * ScanInterval
      tmrScan.Enabled = True
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' The timer stays off during the check because PerformCheck calls Application.DoEvents, which
  ''' could otherwise let another Tick start a second check inside the first. Re-enabling afterwards
  ''' makes the interval count from the end of each check.
  ''' </summary>
  Private Sub TmrScan_Tick(sender As Object, e As EventArgs) Handles tmrScan.Tick
    Try
      tmrScan.Enabled = False

      Dim ColName As String
      Dim SearchText As String

      ' Select Case True takes the first checked radio button; with none checked, the DMR ID is
      ' searched. ColName uses the scan table's column names, bracketed where they contain a
      ' space, as DataTable.Select requires.
      Select Case True
        Case rbDMRID.Checked
          ColName = "ID"
          SearchText = txtDMRID.Text
        Case rbCall.Checked
          ColName = "CALL"
          SearchText = txtDMRCall.Text
        Case rbRPTRID.Checked
          ColName = "[RPTR ID]"
          SearchText = txtRPTRID.Text
        Case rbRPTRCall.Checked
          ColName = "[RPTR CALL]"
          SearchText = txtRPTRCall.Text
        Case rbDMRTG.Checked
          ColName = "TG"
          SearchText = txtTalkGroup.Text
        Case Else
          ColName = "ID"
          SearchText = txtDMRID.Text
      End Select

      ' The text is upper-cased before matching, so a callsign typed in lower case is searched in
      ' upper case. PerformCheck catches its own exceptions, so the line below is reached and the
      ' timer restarts.
      PerformCheck(ColName, SearchText.ToUpper)

      tmrScan.Enabled = True
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Downloads the monitor page, cuts out the activity table between two text markers and turns
  ''' each line into a row of a scan table. Contacts, alert and activity grid all work from that
  ''' table. Any exception ends the whole check silently.
  ''' </summary>
  Private Sub PerformCheck(ColName As String, SearchText As String)
    Try
      Using client As New WebClient()
        Dim HtmlString As String = client.DownloadString("http://rpt.vkdmr.com/ipsc/_monitor.html")

        'Parse <table data from web
        Dim TableBeginToken As String = ">FLOOR</th></tr>" & vbLf & "<tr><td>" ' FLOOR Always the last <th> in table
        Dim TableEndToken As String = "<tr><td>&nbsp;" ' End of table
        Dim ix As Integer = HtmlString.IndexOf(TableBeginToken)
        ' IndexOf gives -1 when the header marker is absent, so a page without it yields no rows
        ' and no alert.
        If ix > 0 Then  ' Begin string after first <tr><td> token
          ' Moves ix back onto the first row's "<tr><td>": the token is 16 + 1 + 8 = 25
          ' characters, so adding 17 skips the header and line feed but keeps the row tag.
          ix += (TableBeginToken.Length - 8)
          Dim PosEndRow As Integer = HtmlString.IndexOf(TableEndToken, ix)
          If PosEndRow > ix Then
            'parse data table
            Dim s() As String = Split(HtmlString.Substring(ix, PosEndRow - ix), vbLf)
            ' Each table row sits on its own line, so splitting on line feeds gives one string per
            ' row; stripping the tags below leaves its cells joined by commas.
            For i As Integer = 0 To UBound(s)
              s(i) = s(i).Replace("<tr><td>", "").Replace("</td><td>", ",").Replace("</td></tr>", "")
            Next
            ' Order of the page's cells; rows are filled by position, so this list must follow the
            ' page's column order.
            Dim FieldNames() As String = Split("NR,HW,TIME,SEC,RPTR ID,RPTR CALL,ID,CALL,ALIAS,TS,TG,BER%,RSSI,FLOOR", ",")
            Dim ColCount As Integer = FieldNames.Length

            Dim DtScan As New DataTable()
            For c As Integer = 0 To ColCount - 1
              DtScan.Columns.Add(FieldNames(c), GetType(String))
            Next

            DtScan.BeginLoadData()
            Dim DR As DataRow

            ' The last piece, the text between the final line feed and the end marker, is not
            ' parsed. Lines that do not split into exactly 14 fields, such as one whose cell holds
            ' a comma, are dropped.
            For i = 0 To UBound(s) - 1
              FieldNames = Split(s(i), ",")
              If FieldNames.Length = ColCount Then
                DR = DtScan.NewRow()
                For c As Integer = 0 To FieldNames.Length - 1
                  DR.Item(c) = FieldNames(c).Trim
                Next

                'Adjust UTC time to LocalTime
                DR.Item("TIME") = GetLocalTimeFromUTC(DR.Item("TIME"))

                ' TIME has just been read as a DateTime, shifted to local time and stored back in
                ' the string column as text in the current culture's format, which the later CDate
                ' calls read back.
                DtScan.Rows.Add(DR)
              End If
            Next
            DtScan.EndLoadData()

            ' Runs on every scan, so contacts grow with each new ID seen on the page.
            If chkBuildContacts.Checked Then
              BuildContacts(DtScan)
            End If

            Dim foundRows() As DataRow
            ' Builds a filter such as ID = '1234567', which matches the whole string exactly.
            foundRows = DtScan.Select(ColName & " = '" & SearchText & "'")

            If foundRows.Count > 0 Then
              ' Only the first match is checked; its time must be later than the last alerted
              ' time, so a match already alerted stays quiet on later scans.
              Dim MatchDate As Date = foundRows(0).Item("TIME")
              If MatchDate > LastSeenDateTime Then  ' LastTimeDate found?
                ' InitLastSeen resets LastSeenDateTime, so it must run before the assignment on
                ' the next line.
                InitLastSeen()
                LastSeenDateTime = MatchDate
                If rbCall.Checked Or rbDMRID.Checked Then ' Show who it is
                  Dim s1 As String
                  Dim Result1() As String
                  Dim Result2 As String
                  Dim Result3 As String

                  ' Looks the watched user up by DMR ID or by callsign, whichever mode is active.
                  s1 = IIf(rbDMRID.Checked, "id=" & txtDMRID.Text, "callsign=" & txtDMRCall.Text)
                  HtmlString = client.DownloadString(RadioID_API_URI & "user/?" & s1)
                  ' After FormatJSON each pair is its own line; "id":1234567 becomes id = 1234567,
                  ' and splitting on " =" then trimming leaves 1234567.
                  Result1 = Split(FormatJSON(HtmlString), vbCrLf)
                  Result2 = ""
                  Result3 = ""
                  ' Keys are taken in this order, so callsign and ID come first, followed by a
                  ' line break, then name and place. StartsWith accepts any line beginning with
                  ' the key. A value already contained in the text is not repeated, so a state
                  ' equal to its city appears once.
                  For Each sName As String In {"callsign", "id", "fname", "surname", "city", "state", "country"}

                    For i As Integer = 0 To Result1.Count - 1
                      If Result1(i).StartsWith(sName) Then
                        Result2 = Trim(Split(Result1(i), " =")(1))
                        If Result2.Length > 0 Then
                          If Not Result3.Contains(Result2) Then
                            Result3 &= Result2 & " "
                            If sName = "id" Then Result3 &= vbCrLf
                          End If
                        End If
                      End If
                    Next
                  Next
                  txtLastSeen.Text = Result3 & vbCrLf
                Else
                  ' In repeater and talk group modes the search text itself is shown; talk group
                  ' mode prefixes it with the callsign from the matched row.
                  txtLastSeen.Text = SearchText.ToUpper

                  If ColName = "TG" Then txtLastSeen.Text = foundRows(0).Item("CALL") & " on TG " & txtLastSeen.Text
                End If
                txtLastSeen.Text &= " last seen " & LastSeenDateTime.ToString

                ' Alerts ----------------------------------------------------------------------------------------------------

                Select Case True
                  ' Only the first checked alert option acts.
                  Case rbSound.Checked
                    If IO.File.Exists(txtSound.Text) = True Then
                      ' Reuses the test button's handler, which plays WAV or MP3 files and beeps
                      ' for other extensions.
                      BtnSoundTest_Click(Nothing, Nothing)
                    Else  ' no sound file
                      Beep()
                    End If
                  Case rbMessageBox.Checked
                    MsgBox(SearchText & " seen " & LastSeenDateTime.ToString, MsgBoxStyle.Information, " Alert")
                  Case rbLogFile.Checked
                    With foundRows(0)
                      ' Builds one line of the form "yyyy-MM-dd HH:mm:ss CALL ID:… TS:… TG:… Sec:…
                      ' RPTR:… ID:…".
                      Dim LogLine As String = CDate(.Item("Time")).ToString("yyyy-MM-dd HH:mm:ss") & " " &
                                            .Item("CALL") & " ID:" & .Item("ID") & " TS:" & .Item("TS") & " TG:" & .Item("TG") & " Sec:" & .Item("Sec") &
                                            " RPTR:" & foundRows(0).Item("RPTR CALL") & " ID:" & foundRows(0).Item("RPTR ID")
                      ' The append flag adds to the log file, creating it when missing.
                      My.Computer.FileSystem.WriteAllText(LogFilename, LogLine & vbCrLf, True)
                    End With
                  Case rbSMS.Checked

                  Case rbEmail.Checked

                End Select
              End If
            Else
              ' No match clears the shown text but keeps LastSeenDateTime, so a later match with
              ' the same time still does not alert.
              txtLastSeen.Clear()
            End If

            ' Filled only when monitoring is on and the form has been shown. DoEvents lets the
            ' reading label paint before the lookups, which can be slow because each new row costs
            ' one web request.
            If chkMonitorActivity.Checked And Not initializing Then
              lblReadingData.Visible = True
              Application.DoEvents()
              'populate the table.
              For i As Integer = DtScan.Rows.Count - 1 To 0 Step -1
                ' Rows are walked from last to first and each is inserted at index 0, keeping scan
                ' order at the top: rows A, B, C go in as C, B, A and read A, B, C above older
                ' entries.
                DR = DtScan.Rows(i)
                Dim dTime As String = CDate(DR.Item("TIME")).ToString("yyyy-MM-dd HH:mm:ss")
                ' A row whose FLOOR value is already in the grid table is skipped, so an entry
                ' seen on consecutive scans is added once.
                If DtMonitor.Select("FLOOR = '" & DR.Item("Floor") & "'").Count <= 0 Then
                  ' A failed lookup drops only this row, since InsertAt comes last, and the row is
                  ' tried again on the next scan.
                  Try
                    Dim nRow As DataRow = DtMonitor.NewRow
                    nRow("Date Time") = dTime
                    nRow("Callsign") = DR.Item("Call")
                    nRow("ID") = DR.Item("ID")
                    nRow("TS") = DR.Item("TS")
                    nRow("TG") = DR.Item("TG")
                    nRow("Sec") = DR.Item("Sec")
                    nRow("Rptr Call") = DR.Item("RPTR CALL")
                    nRow("Rptr ID") = DR.Item("RPTR ID")
                    nRow("Floor") = DR.Item("FLOOR")

                    ' When the page shows NOUSER there is no callsign to look up, so the lookup
                    ' goes by ID and the callsign is filled from the reply below.
                    If DR.Item("Call") = "NOUSER" Then
                      HtmlString = client.DownloadString(RadioID_API_URI & "user/?id=" & DR.Item("ID"))
                    Else
                      HtmlString = client.DownloadString(RadioID_API_URI & "user/?callsign=" & DR.Item("Call"))
                    End If

                    Dim Result1 As String() = Split(FormatJSON(HtmlString), vbCrLf)
                    Dim Result2 As String = ""
                    For Each sName As String In {"fname", "surname", "city", "state", "country", "remarks", "callsign"}
                      For i2 As Integer = 0 To Result1.Count - 1
                        If Result1(i2).StartsWith(sName) Then
                          Result2 = Trim(Split(Result1(i2), " =")(1))
                          Select Case sName
                            Case "fname"
                              nRow("FirstName") = Result2
                            Case "surname"
                              nRow("Surname") = Result2
                            Case "city"
                              nRow("City") = Result2
                            Case "state"
                              nRow("State") = Result2
                            Case "country"
                              nRow("Country") = Result2
                            Case "remarks"
                              nRow("Remarks") = Result2
                            Case "callsign"
                              ' A real callsign from the page is kept; the reply's callsign
                              ' replaces only NOUSER.
                              If DR.Item("Call") = "NOUSER" Then  ' fill in with callsign if not monitor log
                                nRow("Callsign") = Result2
                              End If
                          End Select
                        End If
                      Next
                    Next

                    DtMonitor.Rows.InsertAt(nRow, 0)
                  Catch ex As Exception
                  End Try
                End If
              Next

              lblReadingData.Visible = False
              ' Counts every row in the grid table, not just this scan's additions.
              lblRecordCount.Text = DtMonitor.Rows.Count.ToString() + " records"
            End If
          End If
        End If
      End Using

    Catch ex As Exception
    End Try
  End Sub

  Private Sub BtnClearActiveList_Click(sender As Object, e As EventArgs) Handles btnClearActiveList.Click
    Try
      DtMonitor.Rows.Clear()
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Formatting to text and parsing again gives a DateTime of unspecified kind, which ToLocalTime
  ''' treats as UTC. In a zone ten hours ahead, 10:00 becomes 20:00. On failure the input is
  ''' returned unchanged.
  ''' </summary>
  Private Function GetLocalTimeFromUTC(UTCDateTime As DateTime) As Date
    Try
      Return DateTime.Parse(UTCDateTime.ToString).ToLocalTime
    Catch ex As Exception
      Return UTCDateTime
    End Try
  End Function

  ''' <summary>
  ''' WAV files play asynchronously through My.Computer.Audio and MP3 files through a new Windows
  ''' Media Player object. Any other extension, or a missing file, gives a beep. Upper-casing the
  ''' extension makes the check case-insensitive.
  ''' </summary>
  Private Sub BtnSoundTest_Click(sender As Object, e As EventArgs) Handles btnSoundTest.Click
    Try
      Dim SoundFilename As String = txtSound.Text

      If IO.File.Exists(SoundFilename) Then
        Dim ext As String = New IO.FileInfo(SoundFilename).Extension.ToUpper

        Select Case ext
          Case ".WAV"
            My.Computer.Audio.Play(SoundFilename)
          Case ".MP3"
            Dim player = New WMPLib.WindowsMediaPlayer
            player.URL = txtSound.Text
            player.controls.play()
          Case Else
            Beep()
        End Select
      Else
        Beep()
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Sub BtnBrowseSound_Click(sender As Object, e As EventArgs) Handles btnBrowseSound.Click
    Try
      Using OpenFile As New OpenFileDialog()
        OpenFile.Filter = "Wave Sound files (*.wav)|*.wav|MP3 files (*.mp3)|*.mp3|All files (*.*)|*.*"
        OpenFile.Title = "Select a file"
        If OpenFile.ShowDialog() = DialogResult.OK Then
          OpenFile.RestoreDirectory = True
          txtSound.Text = OpenFile.FileName
        End If
      End Using

    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Changing any search text resets the alert state, so the next scan alerts on the first match
  ''' for the new target even if it is older than the previous target's last time.
  ''' </summary>
  Private Sub SearchTextChanged(sender As Object, e As EventArgs) Handles txtRPTRID.TextChanged, txtDMRCall.TextChanged, txtDMRID.TextChanged, txtRPTRCall.TextChanged, txtTalkGroup.TextChanged
    InitLastSeen()
  End Sub

  ''' <summary>
  ''' Shows the RadioID reply for the current search as flattened text; talk group mode has no
  ''' branch and falls back to a user lookup by DMR ID.
  ''' </summary>
  Private Sub BtnWhoIs_Click(sender As Object, e As EventArgs) Handles btnWhoIs.Click
    Try
      Using client As New WebClient()
        Dim s1 As String
        Select Case True
          Case rbDMRID.Checked
            s1 = "user/?id=" & txtDMRID.Text
          Case rbCall.Checked
            s1 = "user/?callsign=" & txtDMRCall.Text
          Case rbRPTRID.Checked
            s1 = "repeater/?id=" & txtRPTRID.Text
          Case rbRPTRCall.Checked
            s1 = "repeater/?callsign=" & txtRPTRCall.Text
          Case Else
            s1 = "user/?id=" & txtDMRID.Text
        End Select
        Dim HtmlString As String = client.DownloadString(RadioID_API_URI & s1)
        MsgBox(FormatJSON(HtmlString), MsgBoxStyle.OkOnly, " From RadioID.net ")
      End Using

    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Flattens a JSON reply into "key = value" lines by plain text replacement rather than parsing.
  ''' {"id":123,"city":"X"} becomes an empty line, then id = 123 and city = X. A comma or colon
  ''' inside a value is split the same way. If a replacement throws, the partly processed text is
  ''' returned.
  ''' </summary>
  Public Function FormatJSON(JSONStr As String) As String
    Try
      JSONStr = Replace(JSONStr, "{", vbCrLf)
      JSONStr = Replace(JSONStr, ",", vbCrLf)
      JSONStr = Replace(JSONStr, "}", "")
      JSONStr = Replace(JSONStr, "[", vbCrLf)
      JSONStr = Replace(JSONStr, "]", vbCrLf)
      JSONStr = Replace(JSONStr, "<br>", vbCrLf)
      JSONStr = Replace(JSONStr, """", "")
      JSONStr = Replace(JSONStr, ":", " = ")
    Catch ex As Exception
    End Try

    Return JSONStr
  End Function

  Private Sub LblVKDMR_Click(sender As Object, e As EventArgs) Handles LblVKDMR.Click
    Try
      System.Diagnostics.Process.Start("http://rpt.vkdmr.com/ipsc/#")
    Catch ex As Exception
    End Try

  End Sub

  ''' <summary>
  ''' The lambda captures the colour, so every repaint of the control redraws the border; the same
  ''' control is returned for chaining.
  ''' </summary>
  Private Function ColouredBorderOn(c As Control, BorderColour As Integer) As Control
    AddHandler c.Paint, Sub(sender, e) PaintColouredBorderOnControl(sender, e, BorderColour)
    Return c
  End Function

  ''' <summary>
  ''' The pen is centred on the rectangle's edge, so insetting by w/2 and shrinking by w keeps the
  ''' 5-pixel stroke inside the client area. A 300 by 200 client gets a 295 by 195 rectangle at
  ''' 2.5,2.5, whose outer edge touches 0 and 300.
  ''' </summary>
  Private Sub PaintColouredBorderOnControl(sender As Object, e As PaintEventArgs, BorderColour As Integer)
    Try
      Dim w As Single = 5 'width of border
      ' Create pen.
      Using p As New Pen(ColorTranslator.FromWin32(BorderColour), w)
        ' Draw rectangle to screen.
        e.Graphics.DrawRectangle(p, w / 2, w / 2, sender.ClientRectangle.Width - w, sender.ClientRectangle.Height - w)
      End Using
    Catch ex As Exception
    End Try

  End Sub

  ''' <summary>
  ''' Tag counts ticks since InitLastSeen set it to 0: ticks 1 to 18 keep the alert colour, 19 to 30
  ''' turn the text black, and from 31 it is grey.
  ''' </summary>
  Private Sub TmrLastSeen_Tick(sender As Object, e As EventArgs) Handles tmrLastSeen.Tick
    tmrLastSeen.Tag += 1
    If tmrLastSeen.Tag > 30 Then
      txtLastSeen.ForeColor = Color.Gray
    ElseIf tmrLastSeen.Tag > 18 Then
      txtLastSeen.ForeColor = Color.Black
    Else
      txtLastSeen.ForeColor = Color.Firebrick
    End If
  End Sub

  Private Sub BtnBrowseLog_Click(sender As Object, e As EventArgs) Handles btnBrowseLog.Click
    Try
      Using OpenFile As New OpenFileDialog()
        OpenFile.Filter = "Log files (*.log)|*.log|All files (*.*)|*.*"
        OpenFile.CheckFileExists = False
        OpenFile.Title = "Select a file"
        If OpenFile.ShowDialog() = DialogResult.OK Then
          OpenFile.RestoreDirectory = True
          txtLogFile.Text = OpenFile.FileName
        End If
      End Using

    Catch ex As Exception
    End Try
  End Sub

  Private Sub TxtLogFile_TextChanged(sender As Object, e As EventArgs) Handles txtLogFile.TextChanged
    LogFilename = txtLogFile.Text
  End Sub

  Private Sub BtnViewLog_Click(sender As Object, e As EventArgs) Handles btnViewLog.Click
    Try
      If IO.File.Exists(LogFilename) Then
        Process.Start(LogFilename)
      End If
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Returns a path under the machine-wide application data folder and creates the subfolder (no-op
  ''' if it exists). On failure it returns an empty string, and later settings reads and writes then
  ''' fail inside their own Try blocks.
  ''' </summary>
  Private Function GetAppSettingsPath(ByVal Folder As String, ByVal Filename As String) As String
    Try
      Dim AppSettingsPath As String = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\" & Folder
      IO.Directory.CreateDirectory(AppSettingsPath)
      Return AppSettingsPath & "\" & Filename
    Catch ex As Exception
    End Try
    Return ""
  End Function

  ''' <summary>
  ''' Each line is Key=Value. For every known key, every line starting with that key is applied,
  ''' taking the trimmed text between the first and any second "=". An empty value leaves the
  ''' control unchanged. True or False text converts implicitly when assigned to Checked.
  ''' </summary>
  Private Sub GetAppSettings()
    Try
      Dim Settings As String() = Split(My.Computer.FileSystem.ReadAllText(AppSettingsFilename), vbCrLf)
      Dim s As String
      For Each sName As String In {"ScanTime", "SearchDMRID", "SearchDMRCall", "SearchRPTRID", "SearchRPTRCall", "SearchTG", "DMRID", "DMRCall", "RPTRID", "RPTRCall", "DMRTG",
                                   "AlertSound", "AlertMsgBox", "AlertLog", "AlertSMS", "AlertEmail", "SoundFilename", "LogFilename",
                                   "SMSNumber", "EmailAddress", "AutoAddContacts", "ContactsFilename", "MonitorActivity", "FormLeft", "FormTop", "FormWidth", "FormHeight", "ColWidth"}

        For i As Integer = 0 To Settings.Count - 1
          If Settings(i).StartsWith(sName) Then
            s = Trim(Split(Settings(i), "=")(1))
            If s.Length > 0 Then
              Select Case sName.ToUpper
                Case "SCANTIME"
                  txtSeconds.Text = Val(s)
                Case "SEARCHDMRID"
                  txtDMRID.Text = s
                Case "SEARCHDMRCALL"
                  txtDMRCall.Text = s
                Case "SEARCHRPTRID"
                  txtRPTRID.Text = s
                Case "SEARCHRPTRCALL"
                  txtRPTRCall.Text = s
                Case "SEARCHTG"
                  txtTalkGroup.Text = s
                Case "DMRID"
                  ' Checking a radio button unchecks the others in its group, so the last True
                  ' read in a group wins.
                  rbDMRID.Checked = s
                Case "DMRCALL"
                  rbCall.Checked = s
                Case "RPTRID"
                  rbRPTRID.Checked = s
                Case "RPTRCALL"
                  rbRPTRCall.Checked = s
                Case "DMRTG"
                  rbDMRTG.Checked = s
                Case "ALERTSOUND"
                  rbSound.Checked = s
                Case "ALERTMSGBOX"
                  rbMessageBox.Checked = s
                Case "ALERTLOG"
                  rbLogFile.Checked = s
                Case "ALERTSMS"
                  rbSMS.Checked = s
                Case "ALERTEMAIL"
                  rbEmail.Checked = s
                Case "SOUNDFILENAME"
                  txtSound.Text = s
                Case "LOGFILENAME"
                  txtLogFile.Text = s
                Case "SMSNUMBER"
                  txtSMS.Text = s
                Case "EMAILADDRESS"
                  txtEmail.Text = s
                Case "AUTOADDCONTACTS"
                  chkBuildContacts.Checked = s
                Case "CONTACTSFILENAME"
                  txtContactsFilename.Text = s
                Case "MONITORACTIVITY"
                  ' Checking this box runs a scan through chkMonitorActivity_CheckStateChanged;
                  ' initializing is still True, so that scan can alert but does not fill the grid.
                  chkMonitorActivity.Checked = s
                Case "FORMLEFT"
                  Me.Left = s
                Case "FORMTOP"
                  Me.Top = s
                Case "FORMWIDTH"
                  Me.Width = s
                Case "FORMHEIGHT"
                  Me.Height = s
                ' The key prefix matches ColWidth0, ColWidth1 and so on, and the full key on the
                ' line is compared with each column index; ColWidth3=80 sets column 3 to 80.
                Case "COLWIDTH" ' Built dynamically in the loop
                  For c As Integer = 0 To dgvMonitor.Columns.Count - 1
                    If Trim(Split(Settings(i), "=")(0)).ToUpper = "COLWIDTH" & c.ToString Then
                      dgvMonitor.Columns(c).Width = s
                      Exit For
                    End If
                  Next
              End Select
            End If
          End If
        Next
      Next
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Writes each setting as a Key=Value line, with check states as True or False, replacing the
  ''' whole file; keys must stay the ones GetAppSettings searches for.
  ''' </summary>
  Private Sub SaveAppSettings()
    Try
      Dim s As String
      s = "ScanTime=" & Val(txtSeconds.Text) & vbCrLf
      s &= "SearchDMRID=" & txtDMRID.Text & vbCrLf
      s &= "SearchDMRCall=" & txtDMRCall.Text & vbCrLf
      s &= "SearchRPTRID=" & txtRPTRID.Text & vbCrLf
      s &= "SearchRPTRCall=" & txtRPTRCall.Text & vbCrLf
      s &= "SearchTG=" & txtTalkGroup.Text & vbCrLf
      s &= "DMRID=" & rbDMRID.Checked & vbCrLf
      s &= "DMRCall=" & rbCall.Checked & vbCrLf
      s &= "RPTRID=" & rbRPTRID.Checked & vbCrLf
      s &= "RPTRCall=" & rbRPTRCall.Checked & vbCrLf
      s &= "DMRTG=" & rbDMRTG.Checked & vbCrLf
      s &= "AlertSound=" & rbSound.Checked & vbCrLf
      s &= "AlertMsgBox=" & rbMessageBox.Checked & vbCrLf
      s &= "AlertLog=" & rbLogFile.Checked & vbCrLf
      s &= "AlertSMS=" & rbSMS.Checked & vbCrLf
      s &= "AlertEmail=" & rbEmail.Checked & vbCrLf
      s &= "SoundFilename=" & txtSound.Text & vbCrLf
      s &= "LogFilename=" & txtLogFile.Text & vbCrLf
      s &= "SMSNumber=" & txtSMS.Text & vbCrLf
      s &= "EmailAddress=" & txtEmail.Text & vbCrLf
      s &= "AutoAddContacts=" & chkBuildContacts.Checked & vbCrLf
      s &= "ContactsFilename=" & txtContactsFilename.Text & vbCrLf
      s &= "MonitorActivity=" & chkMonitorActivity.Checked.ToString & vbCrLf
      s &= "FormLeft=" & Me.Left & vbCrLf
      s &= "FormTop=" & Me.Top & vbCrLf
      s &= "FormWidth=" & Me.Width & vbCrLf
      s &= "FormHeight=" & Me.Height & vbCrLf
      ' One numbered entry per grid column, read back by the COLWIDTH case in GetAppSettings.
      For i As Integer = 0 To dgvMonitor.Columns.Count - 1
        s &= "ColWidth" & i.ToString & "=" & dgvMonitor.Columns(i).Width.ToString & vbCrLf
      Next
      My.Computer.FileSystem.WriteAllText(AppSettingsFilename, s, False)
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' For each scanned row whose ID is not yet in DtContacts, writes a contact, but only when the
  ''' contacts file exists. AppendContactsData adds the ID to DtContacts, so an ID repeated in one
  ''' scan is written once. An ID whose lookup gives no callsign is looked up again on every scan.
  ''' </summary>
  Private Sub BuildContacts(DtScan As DataTable)
    Try
      If IO.File.Exists(ContactsFilename) Then

        For Each dr As DataRow In DtScan.Rows
          ' With an empty table a row is appended without searching; once one ID is stored, the
          ' Select path is used.
          If DtContacts.Rows.Count <= 0 Then
            txtContactsFilename.BackColor = Color.LightGreen
            Application.DoEvents()
            AppendContactsData(dr.Item("ID"))
          Else
            ' Call ID is the heading from the contacts file's first line, bracketed because it
            ' contains a space.
            If DtContacts.Select("[Call ID] = '" & dr.Item("ID") & "'").Count <= 0 Then
              txtContactsFilename.BackColor = Color.LightGreen
              Application.DoEvents()
              AppendContactsData(dr.Item("ID"))
            End If
          End If
        Next
      End If
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Appends "callsign firstname,2,id,0", keeping only the first word of the first name. Callsign
  ''' XX1XX, fname First Middle and ID 1234567 give XX1XX First,2,1234567,0. The text box turns
  ''' white after the lookup, or light coral if anything throws.
  ''' </summary>
  Private Sub AppendContactsData(DmrId As String)
    Try
      Using client As New WebClient()
        Dim HtmlString As String = client.DownloadString(RadioID_API_URI & "user/?id=" & DmrId)
        Dim Result1 As String() = Split(FormatJSON(HtmlString), vbCrLf)
        Dim firstname As String = ""
        Dim callsign As String = ""
        For i As Integer = 0 To Result1.Count - 1
          If Result1(i).StartsWith("fname") Then
            firstname = Trim(Split(Result1(i), " =")(1))
            firstname = Split(firstname, " ")(0)
          End If
          If Result1(i).StartsWith("callsign") Then
            callsign = Trim(Split(Result1(i), " =")(1))
          End If
        Next

        ' Nothing is written when the reply has no callsign line.
        If callsign.Length > 0 Then

          Dim ContactName As String = callsign & " " & firstname
          'Contact Name,Call Type,Call ID,Call Receive Tone
          My.Computer.FileSystem.WriteAllText(ContactsFilename, ContactName & ",2," & DmrId & ",0" & vbCrLf, True)

          'Update DtContacts
          Dim DR As DataRow
          ' Only Call ID is filled in the in-memory row, the one column BuildContacts searches.
          DR = DtContacts.NewRow()
          DR.Item("Call ID") = DmrId
          DtContacts.Rows.Add(DR)
        End If
        txtContactsFilename.BackColor = Color.White
      End Using
    Catch ex As Exception
      txtContactsFilename.BackColor = Color.LightCoral
    End Try

  End Sub

  Private Sub BtnViewContacts_Click(sender As Object, e As EventArgs) Handles btnViewContacts.Click
    Try
      ' Opens Explorer with the contacts file selected rather than opening the file itself.
      If IO.File.Exists(ContactsFilename) Then
        Process.Start("explorer.exe", "/select,""" & ContactsFilename & """")
      End If
    Catch ex As Exception
    End Try
  End Sub

  Private Sub BtnBrowseContacts_Click(sender As Object, e As EventArgs) Handles btnBrowseContacts.Click
    Try
      Using OpenFile As New OpenFileDialog()
        OpenFile.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"
        OpenFile.CheckFileExists = False
        OpenFile.Title = "Select a file"
        If OpenFile.ShowDialog() = DialogResult.OK Then
          OpenFile.RestoreDirectory = True
          txtContactsFilename.Text = OpenFile.FileName
        End If
      End Using

    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Reads a delimited file with TextFieldParser. The first line sets the columns, as headings or
  ''' as Column_0, Column_1 and so on. Later lines fill rows by position, ignoring fields past the
  ''' last column and leaving missing ones null. A failure yields an empty table with no columns.
  ''' </summary>
  Private Function TextFileToDatatable(ByVal Filename As String,
                                       Optional ByVal FieldDelimiter As String = ",",
                                       Optional ByVal FieldsEnclosedInQuotes As Boolean = False,
                                       Optional ByVal FirstRowIsHeadings As Boolean = True,
                                       Optional ByVal MinimumColumnCount As Integer = 0) As DataTable
    Dim DataColName As String

    Try
      Using parser As New Microsoft.VisualBasic.FileIO.TextFieldParser(Filename)

        Dim currentRow As String()
        Dim FirstRowParsed As Boolean = False
        Dim DtContacts As New DataTable()

        parser.TextFieldType = FileIO.FieldType.Delimited
        parser.Delimiters = New String() {FieldDelimiter}
        parser.HasFieldsEnclosedInQuotes = FieldsEnclosedInQuotes

        While Not parser.EndOfData
          currentRow = parser.ReadFields()

          If FirstRowParsed Then 'Not the first line, add rows to a datatable
            Dim dataRow As DataRow
            dataRow = DtContacts.NewRow()
            For x As Integer = 0 To currentRow.Length - 1
              If x < DtContacts.Columns.Count Then 'Ignore extra columns
                dataRow.Item(x) = currentRow(x)
              End If
            Next
            DtContacts.Rows.Add(dataRow)

          Else 'first line has been parsed, create the datatable columns

            For x As Integer = 0 To currentRow.Length - 1
              If FirstRowIsHeadings Then
                DataColName = currentRow(x)
              Else
                DataColName = "Column_" & x.ToString
              End If
              DtContacts.Columns.Add(DataColName, GetType(String))
            Next

            ' Padding runs up to MinimumColumnCount inclusive: 4 headings with a minimum of 6 add
            ' Column_4 to Column_6. With 0, as passed here, nothing is added.
            For x As Integer = currentRow.Length To MinimumColumnCount
              DataColName = "Column_" & x.ToString
              DtContacts.Columns.Add(DataColName, GetType(String))
            Next

            FirstRowParsed = True
            ' Load mode starts only after the columns exist; a file holding only the header line
            ' still reaches EndLoadData.
            DtContacts.BeginLoadData()
          End If
        End While
        DtContacts.EndLoadData()

        Return DtContacts

      End Using
    Catch ex As Exception
      Return New DataTable
    End Try

  End Function

  ''' <summary>
  ''' Creates the file with the header line when it does not exist, so a new file loads with a Call
  ''' ID column, then reloads DtContacts from it.
  ''' </summary>
  Private Sub TxtContactsFilename_TextChanged(sender As Object, e As EventArgs) Handles txtContactsFilename.TextChanged
    Try
      ContactsFilename = txtContactsFilename.Text
      If Not IO.File.Exists(ContactsFilename) Then
        'Contact Name,Call Type,Call ID,Call Receive Tone
        My.Computer.FileSystem.WriteAllText(ContactsFilename, "Contact Name,Call Type,Call ID,Call Receive Tone" & vbCrLf, True)
      End If
      DtContacts = TextFileToDatatable(ContactsFilename, ",", False, True, 0)
    Catch ex As Exception
    End Try
  End Sub

    ''' <summary>
    ''' Opens a web map search for the selected row's place, joined as City+State+Country. Pressing
    ''' Enter in the grid also arrives here through dgvMonitor_KeyDown.
    ''' </summary>
    Private Sub dgvMonitor_DoubleClick(sender As Object, e As EventArgs) Handles dgvMonitor.DoubleClick
    Try
      If sender.currentrow.Index > -1 Then
        Dim FullAddress As String
        With dgvMonitor.SelectedRows
          With .Item(0).Cells
            FullAddress = .Item("City").Value & "+" &
                            .Item("State").Value & "+" &
                            .Item("Country").Value
          End With
        End With

        Dim sURL As String = "https://www.google.com/maps/search/" & FullAddress
        Process.Start(sURL)
      End If

    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Scans at once when monitoring is switched on instead of waiting for the next tick.
  ''' </summary>
  Private Sub chkMonitorActivity_CheckStateChanged(sender As Object, e As EventArgs) Handles chkMonitorActivity.CheckStateChanged
    Try
      If chkMonitorActivity.Checked Then
        TmrScan_Tick(sender, e)
      End If
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Runs for each cell as it is painted. One fixed callsign is drawn blue and bold. Otherwise the
  ''' column for the active search mode turns red when its value equals the search text as typed,
  ''' not upper-cased as in the scan. Grid names such as Callsign differ from scan names such as
  ''' CALL.
  ''' </summary>
  Private Sub dgvMonitor_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvMonitor.CellFormatting
    Try
      If e.RowIndex > -1 Then

        If dgvMonitor.Rows(e.RowIndex).Cells("Callsign").Value = "WELNEVEL" Then
          dgvMonitor("Callsign", e.RowIndex).Style.ForeColor = Color.Blue
          dgvMonitor("Callsign", e.RowIndex).Style.Font = BoldCallsignFont
        Else

          Dim SearchText As String
          Dim ColName As String
          Dim CellForeColour As Color = Color.Red

          Select Case True
            Case rbDMRID.Checked
              ColName = "ID"
              SearchText = txtDMRID.Text
            Case rbCall.Checked
              ColName = "Callsign"
              SearchText = txtDMRCall.Text
            Case rbRPTRID.Checked
              ColName = "Rptr ID"
              SearchText = txtRPTRID.Text
            Case rbRPTRCall.Checked
              ColName = "Rptr Call"
              SearchText = txtRPTRCall.Text
            Case rbDMRTG.Checked
              ColName = "TG"
              SearchText = txtTalkGroup.Text
            Case Else
              ColName = "ID"
              SearchText = txtDMRID.Text
          End Select

          If dgvMonitor.Rows(e.RowIndex).Cells(ColName).Value = SearchText Then
            dgvMonitor(ColName, e.RowIndex).Style.ForeColor = CellForeColour
          End If

        End If

      End If


    Catch ex As Exception
    End Try
  End Sub

  Private Sub dgvMonitor_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvMonitor.KeyDown
    Try
      If e.KeyCode = Keys.Enter Then
        ' Suppressing the key stops the grid moving to the next row first, so the double-click
        ' handler acts on the row that was current.
        e.SuppressKeyPress = True
        dgvMonitor_DoubleClick(sender, e)
      End If

    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Shown fires after Load completes, so clearing initializing here lets scans fill the activity
  ''' grid. The immediate scan avoids waiting a full interval.
  ''' </summary>
  Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    Try
      initializing = False
      If chkMonitorActivity.Checked Then
        TmrScan_Tick(sender, e)
      End If

    Catch ex As Exception
    End Try
  End Sub
End Class
