<CollectionDefinition("Form1")>
Public Class Form1Collection
  Implements ICollectionFixture(Of TempFolder)
End Class

''' <summary>
''' Runs the tests in a temporary folder, so the files that Form1 writes beside it go there, and
''' puts back the settings file that the tests overwrite.
''' </summary>
Public Class TempFolder
  Implements IDisposable

  Public Shared ReadOnly SettingsFile As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "WELNEVEL-Apps", "DMRAlerts_Settings.txt")
  Private ReadOnly SavedSettings As String
  Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
  Private ReadOnly Before As String = Environment.CurrentDirectory

  Public Sub New()
    If IO.File.Exists(SettingsFile) Then SavedSettings = IO.File.ReadAllText(SettingsFile)
    IO.Directory.CreateDirectory(Folder)
    Environment.CurrentDirectory = Folder
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Environment.CurrentDirectory = Before
    IO.Directory.Delete(Folder, True)
    IO.File.Delete(SettingsFile)
    If SavedSettings IsNot Nothing Then IO.File.WriteAllText(SettingsFile, SavedSettings)
  End Sub
End Class

Public Module Driver
  ''' <summary>A Form1 on the screen, started from no settings file unless told to keep it.</summary>
  Public Function OpenForm(Optional keepSettings As Boolean = False) As DMRAlerts.Form1
    If Not keepSettings Then IO.File.Delete(TempFolder.SettingsFile)
    Dim form As New DMRAlerts.Form1()
    form.Show()
    Application.DoEvents()
    Return form
  End Function

  ''' <summary>Raises a timer's Tick event, as its interval running out does.</summary>
  Public Sub Tick(timer As Timer, Optional times As Integer = 1)
    For i = 1 To times
      GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(timer, {EventArgs.Empty})
    Next
  End Sub

  Public Function WaitFor(condition As Func(Of Boolean)) As Boolean
    Dim deadline = Date.Now.AddSeconds(10)
    Do Until condition() OrElse Date.Now > deadline
      Application.DoEvents()
      Threading.Thread.Sleep(50)
    Loop
    Return condition()
  End Function

  ''' <summary>What the code under test writes to standard output while it runs.</summary>
  Public Function StandardOutput(run As Action) As String
    Dim before = Console.Out
    Dim captured As New IO.StringWriter()
    Console.SetOut(captured)
    Try
      run()
    Finally
      Console.SetOut(before)
    End Try
    Return captured.ToString()
  End Function

  ''' <summary>Closes the message box with this caption that the action opens, and gives its text.</summary>
  Public Function MessageBoxText(caption As String, open As Action) As String
    Dim text As String = Nothing
    Answer(caption, Sub(box)
                      text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                      box.Close()
                    End Sub, open)
    Return text
  End Function

  ''' <summary>Runs the action and answers the window with this caption that it opens, as the user would.</summary>
  Public Sub Answer(caption As String, user As Action(Of Form), open As Action)
    Dim answerer As New Timer With {.Interval = 200}
    AddHandler answerer.Tick, Sub()
                                Dim window = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = caption)
                                If window Is Nothing Then Return
                                answerer.Stop()
                                user(window)
                              End Sub
    answerer.Start()
    open()
    answerer.Dispose()
  End Sub
End Module
