''' <summary>
''' Tests that CsvImportExport writes StringEntry lists to a CSV file and reads them back, that
''' import rejects a short line, and that exporting an empty list leaves the file alone. The Entries
''' helper turns key-and-values rows into grid-style collections. Each test writes to a temp file
''' that its Finally block deletes.
''' </summary>
Public Class CsvImportExportTests

  ' Entries are built as MainWindow.LoadAllResDic builds them: New StringEntry(Key, LggCnt), then
  ' one NotifyingString per language slot.
  Private Shared Function Entries(ByVal ParamArray Rows()() As String) As ObservableCollection(Of StringEntry)
    Dim List As New ObservableCollection(Of StringEntry)
    For Each Row As String() In Rows
      ' Row.Length - 1 is the language count: {"ConfirmStr", "Confirm", "Confirmer"} gives key
      ' ConfirmStr and two slots, filled from Row(1) and Row(2).
      Dim Entry As New StringEntry(Row(0), Row.Length - 1)
      For L As Integer = 0 To Row.Length - 2
        Entry.Strings(L) = New NotifyingString(Row(L + 1))
      Next
      List.Add(Entry)
    Next
    Return List
  End Function

  <Fact>
  Public Sub ExportWritesOneLinePerKeyAndImportGivesThemBack()
    Dim FileName As String = Path.GetTempFileName()
    Try
      ' The second value holds a comma, quotes and a line break.
      Dim Exported = Entries({"ConfirmStr", "Confirm", "Confirmer"}, {"CancelStr", "Cancel, quit", "Annuler ""tout""" & vbLf & "maintenant"})

      Assert.True(CsvImportExport.ExportToCsvFile(FileName, Exported))
      ' The file is read as UTF-16, and this line shows that fields with no comma, quote or line
      ' break are written bare and comma-joined.
      Assert.Equal("ConfirmStr,Confirm,Confirmer", File.ReadAllLines(FileName, System.Text.Encoding.Unicode)(0))

      Dim Imported As New ObservableCollection(Of StringEntry)
      Dim LineNum As Integer = 0
      ' The 2 is the expected number of values per key.
      Assert.True(CsvImportExport.ImportFromCsvFile(FileName, Imported, 2, LineNum))
      Assert.Equal({"ConfirmStr", "CancelStr"}, Imported.Select(Function(E) E.Key))
      Assert.Equal({"Confirm", "Confirmer"}, Imported(0).Strings.Select(Function(S) S.Value))
      Assert.Equal({"Cancel, quit", "Annuler ""tout""" & vbLf & "maintenant"}, Imported(1).Strings.Select(Function(S) S.Value))
    Finally
      File.Delete(FileName)
    End Try
  End Sub

  <Fact>
  Public Sub ImportFailsAtTheLineWithTooFewFields()
    Dim FileName As String = Path.GetTempFileName()
    Try
      File.WriteAllLines(FileName, {"ConfirmStr,Confirm,Confirmer", "CancelStr,Cancel"}, System.Text.Encoding.Unicode)

      ' A failed import leaves the grid's entries as they were.
      Dim Imported = Entries({"KeptStr", "Kept", "Gardé"})
      Dim LineNum As Integer = 0
      Assert.False(CsvImportExport.ImportFromCsvFile(FileName, Imported, 2, LineNum))
      Assert.Equal(2, LineNum)
      Assert.Equal({"KeptStr"}, Imported.Select(Function(E) E.Key))
    Finally
      File.Delete(FileName)
    End Try
  End Sub

  <Fact>
  Public Sub ExportOfAnEmptyListWritesNothing()
    Dim FileName As String = Path.GetTempFileName()
    Try
      File.WriteAllText(FileName, "kept")

      Assert.True(CsvImportExport.ExportToCsvFile(FileName, New ObservableCollection(Of StringEntry)))
      ' The export reports success for an empty list while the earlier file content stays in
      ' place.
      Assert.Equal("kept", File.ReadAllText(FileName))
    Finally
      File.Delete(FileName)
    End Try
  End Sub

End Class
