Class Application

  ' These events are handled in this file:
  '   Startup - App startup. Set global Flag if Admin has been entered at launch.

  Public Shared CanWeAddOrRemoveAKey As Boolean = False

  ' ----------------------------------------------------------------------------
  '                               HANDLED EVENTS
  ' ----------------------------------------------------------------------------

  Private Sub Application_Startup(sender As Object, e As System.Windows.StartupEventArgs)
    For Each Arg As String In e.Args
      ' Any argument containing "admin" in any letter case sets the flag, so "/Admin" and
      ' "administrator" both count.
      If Arg.ToLower.Contains("admin") Then
        CanWeAddOrRemoveAKey = True
      End If
    Next

  End Sub

End Class
