''' <summary>
''' The jobs that read the VK-DMR monitor page and RadioID.net, through the stand-in server that
''' stubs/run starts on a copy of stubs/data (STUB_DATA). Each test puts back the heard stations.
''' </summary>
<Collection("Form1")>
Public Class WebTests
  Implements IDisposable

  ''' <summary>
  ''' The server reads this folder again for every request, so editing heard.csv here changes what
  ''' the next scan sees.
  ''' </summary>
  Private Shared ReadOnly Data As String = Environment.GetEnvironmentVariable("STUB_DATA")
  Private Shared ReadOnly HeardFile As String = IO.Path.Combine(Data, "heard.csv")
  ''' <summary>
  ''' The original rows are read once for the class. xUnit disposes each test's instance, and
  ''' Dispose writes them back.
  ''' </summary>
  Private Shared ReadOnly Heard As String = IO.File.ReadAllText(HeardFile)

  Public Sub Dispose() Implements IDisposable.Dispose
    IO.File.WriteAllText(HeardFile, Heard)
  End Sub

  Private Shared Sub Hear(station As String)
    ' The server lists rows in reverse order, so an appended station becomes the newest row on the
    ' page.
    IO.File.AppendAllText(HeardFile, station & vbLf)
  End Sub

  Private Shared Function Local(pageTime As String) As Date
    ' Page times carry no offset, so Parse gives an unspecified kind, which ToLocalTime treats as
    ' UTC; this matches times the form shows in local time.
    Return Date.Parse(pageTime).ToLocalTime()
  End Function

  <Fact>
  Public Sub AScanByCallShowsTheRadioIdRecordAndAlertsOncePerNewTimeOrNewSearch()
    Using form = OpenForm()
      form.rbLogFile.Checked = True
      form.txtLogFile.Text = "scan.log"
      Tick(form.tmrScan)
      Assert.Contains("WELNEVEL 5051234", form.txtLastSeen.Text)
      Assert.Contains("Alex Sample Sydney New South Wales Australia", form.txtLastSeen.Text)
      ' RadioID details fill the box, and it ends with the page time converted to local time.
      Assert.EndsWith(" last seen " & Local("2026-12-15 09:02:30").ToString(), form.txtLastSeen.Text)
      Assert.Single(IO.File.ReadAllLines("scan.log"))
      Tick(form.tmrScan)
      ' A second scan with no new time adds no log line.
      Assert.Single(IO.File.ReadAllLines("scan.log"))
      ' The same ID is heard again at a later time, which counts as new and is logged.
      Hear("5,MMDVM,2026-12-15 09:10:00,1.2,505002,VK3RMM,5051234,WELNEVEL,Alex,1,505,0.0,-80,61005")
      Tick(form.tmrScan)
      Assert.Equal(2, IO.File.ReadAllLines("scan.log").Length)
      ' Changing the search, even to the same callsign in lower case, counts as a new search and
      ' alerts again.
      form.txtDMRCall.Text = "welnevel"
      Tick(form.tmrScan)
      Assert.Equal(3, IO.File.ReadAllLines("scan.log").Length)
      Assert.True(form.tmrScan.Enabled)
    End Using
  End Sub

  <Fact>
  Public Sub AScanByTalkGroupShowsWhoWasOnItAndNoMatchClearsTheBox()
    Using form = OpenForm()
      form.rbDMRTG.Checked = True
      form.txtTalkGroup.Text = "3100"
      Tick(form.tmrScan)
      ' A talk group match names the callsign heard on it.
      Assert.Equal("NOUSER on TG 3100 last seen " & Local("2026-12-15 08:58:42").ToString(), form.txtLastSeen.Text)
      form.txtTalkGroup.Text = "9"
      ' With no row on talk group 9, the scan empties the box, even text put there by hand.
      form.txtLastSeen.Text = "earlier"
      Tick(form.tmrScan)
      Assert.Equal("", form.txtLastSeen.Text)
    End Using
  End Sub

  <Fact>
  Public Sub TheLogFileAlertAppendsTheStationsLine()
    Using form = OpenForm()
      form.rbDMRID.Checked = True
      form.txtDMRID.Text = "5052001"
      form.rbLogFile.Checked = True
      form.txtLogFile.Text = "alerts.log"
      IO.File.WriteAllText("alerts.log", "earlier line" & vbCrLf)
      Tick(form.tmrScan)
      ' The earlier line stays. The new line holds the local time as yyyy-MM-dd HH:mm:ss, then
      ' callsign, ID, timeslot, talk group, seconds, and repeater callsign and ID.
      Assert.Equal({"earlier line", Local("2026-12-15 09:01:05").ToString("yyyy-MM-dd HH:mm:ss") & " VK2ABC ID:5052001 TS:2 TG:505 Sec:6.3 RPTR:VK2RAG ID:505001"},
                   IO.File.ReadAllLines("alerts.log"))
    End Using
  End Sub

  <Fact>
  Public Sub TheMessageBoxAlertSaysWhoWasSeenWhen()
    Using form = OpenForm()
      form.rbMessageBox.Checked = True
      ' The message box blocks the tick until MessageBoxText closes it, so the tick runs inside
      ' the action. The caption starts with a space.
      Assert.Equal("WELNEVEL seen " & Local("2026-12-15 09:02:30").ToString(), MessageBoxText(" Alert", Sub() Tick(form.tmrScan)))
    End Using
  End Sub

  <Fact>
  Public Sub AutoAddAppendsEachNewIdFromRadioIdAndSkipsKnownOnes()
    ' The file starts with the header and a contact for ID 5052001, which the scan must not add
    ' again.
    IO.File.WriteAllText("contacts.csv", "Contact Name,Call Type,Call ID,Call Receive Tone" & vbCrLf & "VK2ABC Mary,2,5052001,0" & vbCrLf)
    Using form = OpenForm()
      form.txtContactsFilename.Text = IO.Path.GetFullPath("contacts.csv")
      form.chkBuildContacts.Checked = True
      Tick(form.tmrScan)
      Tick(form.tmrScan)
      ' Each new ID is appended once, in the order shown, as "callsign firstname,2,ID,0". The
      ' second tick adds nothing.
      Assert.Equal({"Contact Name,Call Type,Call ID,Call Receive Tone", "VK2ABC Mary,2,5052001,0", "WELNEVEL Alex,2,5051234,0", "VK5JKL Li,2,5055004,0", "VK3DEF Tom,2,5053002,0"},
                   IO.File.ReadAllLines("contacts.csv"))
      Assert.Equal(Color.White, form.txtContactsFilename.BackColor)
    End Using
  End Sub

  <Fact>
  Public Sub AFailedRadioIdLookupColoursTheContactsBoxAndWritesNothing()
    Dim users = IO.Path.Combine(Data, "users.csv")
    ' Without users.csv the server's file read throws, and Serve closes the connection with no
    ' answer, so the lookup fails.
    IO.File.Move(users, users & ".away")
    Try
      Using form = OpenForm()
        form.txtContactsFilename.Text = IO.Path.GetFullPath("failed.csv")
        form.chkBuildContacts.Checked = True
        Tick(form.tmrScan)
        Assert.Equal(Color.LightCoral, form.txtContactsFilename.BackColor)
        ' Only the header line exists: the file is created, but no contact is written.
        Assert.Single(IO.File.ReadAllLines("failed.csv"))
      End Using
    Finally
      ' Finally puts users.csv back even if an assertion fails, so later tests still find it.
      IO.File.Move(users & ".away", users)
    End Try
  End Sub

  <Fact>
  Public Sub MonitorActivityFillsTheGridNewestFirstWithRadioIdDetailsOnceAFloor()
    Using form = OpenForm()
      form.txtDMRCall.Text = "VK2ABC"
      ' As a click does; under Mono, setting Checked raises no CheckStateChanged.
      form.chkMonitorActivity.CheckState = CheckState.Checked
      Dim grid = form.dgvMonitor
      ' Rows come newest first, with RadioID details joined to each station.
      Assert.Equal({"WELNEVEL", "VK2ABC", "VK5JKL", "VK3DEF"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Callsign").Value))
      Assert.Equal({"Li", "Chen", "Adelaide", "South Australia", "Australia", "5055004", "61002"},
                   {"Firstname", "Surname", "City", "State", "Country", "ID", "Floor"}.Select(Function(c) grid.Rows(2).Cells(c).Value))
      Assert.Equal("4 records", form.lblRecordCount.Text)
      ' A station already in the grid is heard on another floor, so it gets a new top row instead
      ' of replacing its old one.
      Hear("5,MMDVM,2026-12-15 09:10:00,1.2,505002,VK3RMM,5053002,VK3DEF,Tom,1,505,0.0,-80,61005")
      Tick(form.tmrScan)
      Assert.Equal(5, grid.Rows.Count)
      Assert.Equal("61005", grid.Rows(0).Cells("Floor").Value)
      Assert.Equal("5 records", form.lblRecordCount.Text)
      ' Pending UI messages run before the cell styles are read. Row 1 holds the searched
      ' callsign.
      Application.DoEvents()
      Assert.Equal(Color.Blue, grid("Callsign", 1).Style.ForeColor)
      Assert.Equal(Color.Red, grid("Callsign", 2).Style.ForeColor)
    End Using
  End Sub

  <Fact>
  Public Sub WhoIsShowsTheRadioIdRecordOfTheChosenUserOrRepeater()
    Using form = OpenForm()
      ' With no settings file, the form's default search is looked up. The reply lists "key =
      ' value" pairs, and the caption has spaces on both sides.
      Dim user = MessageBoxText(" From RadioID.net ", AddressOf form.btnWhoIs.PerformClick)
      Assert.Contains("callsign = WELNEVEL", user)
      Assert.Contains("surname = Sample", user)
      ' Switching to repeater search queries RadioID's repeater records instead of its users.
      form.rbRPTRID.Checked = True
      form.txtRPTRID.Text = "505001"
      Assert.Contains("callsign = VK2RAG", MessageBoxText(" From RadioID.net ", AddressOf form.btnWhoIs.PerformClick))
    End Using
  End Sub
End Class
