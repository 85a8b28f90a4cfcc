' Stand-in for Windows Media Player's COM control (WMPLib), which is not to be had here: it plays
' nothing and writes what it would play to standard output.
Namespace Global.WMPLib
  Public Class WindowsMediaPlayer
    Public Property URL As String
    Public ReadOnly Property controls As IWMPControls = New IWMPControls(Me)
  End Class

  Public Class IWMPControls
    Private ReadOnly Player As WindowsMediaPlayer

    Public Sub New(Player As WindowsMediaPlayer)
      Me.Player = Player
    End Sub

    Public Sub play()
      Console.WriteLine("WMPLib plays " & Player.URL)
    End Sub
  End Class
End Namespace
