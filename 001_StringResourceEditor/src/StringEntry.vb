Public Class StringEntry

  ' One resource key and its value in every language of the loaded set.
  ' Strings(i) holds the language at ListOfLgg(i); each grid cell binds "Strings[i].Value".

  Public Property Key As String
  Public Property Strings As New List(Of NotifyingString)

  ' LggCnt empty slots are readied, so callers can assign Strings(L) for every language.
  Public Sub New(ByVal Key As String, ByVal LggCnt As Integer)
    Me.Key = Key
    For L As Integer = 0 To LggCnt - 1
      Strings.Add(Nothing)
    Next
  End Sub

End Class
