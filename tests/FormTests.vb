''' <summary>
''' Drives a real Form1 through its controls, timers and buttons and checks what it shows, saves,
''' plays and writes. The "Form1" collection gives every test the shared TempFolder fixture, which
''' makes a temporary folder the current directory and restores the settings file afterwards. Most
''' tests open the form with OpenForm, which first deletes the settings file. One test runs the
''' whole application instead, and a timer closes it.
''' </summary>
<Collection("Form1")>
Public Class FormTests
  <Fact>
  Public Sub TheProgramOpensForm1WithItsVersionInTheTitle()
    ' This test skips OpenForm, so it deletes the settings file itself to make the form start from
    ' its defaults.
    IO.File.Delete(TempFolder.SettingsFile)
    Dim title As String = Nothing
    Dim scanning As Boolean
    ' Run blocks in the message loop until Form1 closes. This timer fires on that loop after 500
    ' ms, reads the form's state and closes the form, which lets Run return; without it the test
    ' would hang.
    Dim closer As New Timer With {.Interval = 500}
    AddHandler closer.Tick, Sub()
                              closer.Stop()
                              Dim form = CType(Application.OpenForms("Form1"), DMRAlerts.Form1)
                              title = form.Text
                              scanning = form.tmrScan.Enabled
                              form.Close()
                            End Sub
    closer.Start()
    ' Call is needed to invoke a method on a New expression as a statement.
    Call New DMRAlerts.My.MyApplication().Run({})
    ' The title has two spaces before the version.
    Assert.Equal("DMR Alert by WELNEVEL  v1.0.0", title)
    Assert.True(scanning)
  End Sub

  <Fact>
  Public Sub TheGridAndTheRightHandBoxesFollowTheWindow()
    Using form = OpenForm()
      ' The client area grows by 100 wide and 50 high. Each control must keep a fixed margin: the
      ' grid stays 45 narrower and 365 shorter than the client area, GroupBox2 ends 22 from the
      ' right edge, and the browse button stays 10 right of txtSound, so the text box widens too.
      form.ClientSize = New Size(form.ClientSize.Width + 100, form.ClientSize.Height + 50)
      Assert.Equal(form.ClientSize.Width - 45, form.dgvMonitor.Width)
      Assert.Equal(form.ClientSize.Height - 365, form.dgvMonitor.Height)
      Assert.Equal(form.ClientSize.Width - 22, form.GroupBox2.Right)
      Assert.Equal(form.txtSound.Right + 10, form.btnBrowseSound.Left)
    End Using
  End Sub

  <Fact>
  Public Sub SettingsSavedOnCloseComeBackOnTheNextStart()
    Using form = OpenForm()
      form.txtSeconds.Text = "12"
      form.txtDMRCall.Text = "VK2XYZ"
      form.rbDMRTG.Checked = True
      form.rbLogFile.Checked = True
      form.txtLogFile.Text = "alerts.log"
      form.chkBuildContacts.Checked = True
      form.Width = 1000
      form.dgvMonitor.Columns(3).Width = 123
      ' Closing the form writes the settings file, and the next line checks the saved scan time's
      ' "key=value" line ending in CRLF.
      form.Close()
    End Using
    Assert.Contains("ScanTime=12" & vbCrLf, IO.File.ReadAllText(TempFolder.SettingsFile))
    ' keepSettings keeps the file just written, so the new form loads it.
    Using form = OpenForm(keepSettings:=True)
      Assert.Equal("12", form.txtSeconds.Text)
      ' Loading converts the saved seconds to milliseconds: 12 becomes 12000.
      Assert.Equal(12000, form.tmrScan.Interval)
      Assert.Equal("VK2XYZ", form.txtDMRCall.Text)
      Assert.True(form.rbDMRTG.Checked)
      Assert.False(form.rbCall.Checked)
      Assert.True(form.rbLogFile.Checked)
      Assert.Equal("alerts.log", form.txtLogFile.Text)
      Assert.True(form.chkBuildContacts.Checked)
      Assert.Equal(1000, form.Width)
      Assert.Equal(123, form.dgvMonitor.Columns(3).Width)
    End Using
  End Sub

  <Fact>
  Public Sub TheTestButtonPlaysAWaveSendsAnMp3ToMediaPlayerAndBeepsForAMissingFile()
    ' SOUND_OUT names the file the test environment writes played wave data to.
    Dim played = Environment.GetEnvironmentVariable("SOUND_OUT")
    IO.File.Delete(played)
    ' The file is empty because only its name reaches the WMPLib player, whose play writes "WMPLib
    ' plays" and the URL to standard output.
    IO.File.WriteAllText("alert.mp3", "")
    Using form = OpenForm()
      ' CodeBase is a URI, and LocalPath turns it into the folder of the test assembly, where
      ' silence.wav sits.
      form.txtSound.Text = IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(FormTests).Assembly.CodeBase).LocalPath), "silence.wav")
      form.btnSoundTest.PerformClick()
      ' Playback is asynchronous, so WaitFor polls for up to 10 seconds. A length over 44 bytes
      ' means sound data came after the usual 44-byte WAV header.
      Assert.True(WaitFor(Function() IO.File.Exists(played) AndAlso New IO.FileInfo(played).Length > 44))

      form.txtSound.Text = IO.Path.GetFullPath("alert.mp3")
      Assert.Equal("WMPLib plays " & form.txtSound.Text, StandardOutput(AddressOf form.btnSoundTest.PerformClick).Trim())

      IO.File.Delete(played)
      form.txtSound.Text = "missing.wav"
      Assert.Equal("", StandardOutput(AddressOf form.btnSoundTest.PerformClick))
      ' The pause gives any asynchronous playback time to create the output file before the test
      ' checks that none exists.
      Threading.Thread.Sleep(500)
      Assert.False(IO.File.Exists(played))
    End Using
  End Sub

  <Fact>
  Public Sub TheLastSeenTextFadesFromFirebrickToBlackToGrayAndANewSearchStartsItAgain()
    Using form = OpenForm()
      ' Tick raises the event directly, so the counts are exact: the text is still Firebrick after
      ' 18 ticks, Black on the 19th and Gray after 31.
      Tick(form.tmrLastSeen, 18)
      Assert.Equal(Color.Firebrick, form.txtLastSeen.ForeColor)
      Tick(form.tmrLastSeen)
      Assert.Equal(Color.Black, form.txtLastSeen.ForeColor)
      Tick(form.tmrLastSeen, 12)
      Assert.Equal(Color.Gray, form.txtLastSeen.ForeColor)
      ' A new search resets the fade at once, and 18 more ticks leave it at Firebrick, so the
      ' count starts again.
      form.txtDMRID.Text = "5050001"
      Assert.Equal(Color.Firebrick, form.txtLastSeen.ForeColor)
      Tick(form.tmrLastSeen, 18)
      Assert.Equal(Color.Firebrick, form.txtLastSeen.ForeColor)
    End Using
  End Sub

  <Fact>
  Public Sub TheLogsBrowseButtonPutsTheFileNamedInTheDialogInTheLogBox()
    Using form = OpenForm()
      ' PerformClick blocks in the dialog's modal loop while Answer's timer finds the dialog,
      ' types into its focused control and accepts. The name resolves against the temporary
      ' current directory.
      Answer("Select a file", Sub(dialog)
                                dialog.ActiveControl.Text = "picked.log"
                                dialog.AcceptButton.PerformClick()
                              End Sub, AddressOf form.btnBrowseLog.PerformClick)
      Assert.Equal(IO.Path.GetFullPath("picked.log"), form.txtLogFile.Text)
    End Using
  End Sub

  <Fact>
  Public Sub ClearEmptiesTheActivityGrid()
    Using form = OpenForm()
      ' The grid is bound to a DataTable, so a row added to the table shows as one grid row; Count
      ' being 1 also shows the grid adds no blank new-row line.
      CType(form.dgvMonitor.DataSource, DataTable).Rows.Add("2026-12-15 10:00:00", "VK2XYZ")
      Assert.Equal(1, form.dgvMonitor.Rows.Count)
      form.btnClearActiveList.PerformClick()
      Assert.Equal(0, form.dgvMonitor.Rows.Count)
    End Using
  End Sub

  <Fact>
  Public Sub ANewContactsFileGetsItsHeaderAndViewShowsItInExplorer()
    ' The space in the name tests that the path is passed whole.
    Dim contacts = IO.Path.GetFullPath("new contacts.csv")
    ' The test reads the command line recorded in explorer.txt.
    Environment.SetEnvironmentVariable("EXPLORER_OUT", IO.Path.GetFullPath("explorer.txt"))
    Using form = OpenForm()
      form.txtContactsFilename.Text = contacts
      ' Setting the file name writes the header line at once.
      Assert.Equal({"Contact Name,Call Type,Call ID,Call Receive Tone"}, IO.File.ReadAllLines(contacts))
      form.btnViewContacts.PerformClick()
      Assert.True(WaitFor(Function() IO.File.Exists("explorer.txt")))
      ' The recorded command has "/select," directly before the unquoted full path.
      Assert.Equal("explorer.exe /select," & contacts, IO.File.ReadAllText("explorer.txt").Trim())
    End Using
  End Sub
End Class
