Imports System.IO

Public Class CsvImportExport

  ' ----------------------------------------------------------------------------
  '                                EXPORT CSV 
  ' ----------------------------------------------------------------------------
  '
  ' The Exported file should look like this:  (first col= Key, others are values)
  ' 
  ' "CsvImportExportingStr","Import / Export Menu", "Exportation / Importation"
  ' "AValueStr","A value","Une valuer"

  Public Shared Function ExportToCsvFile(ByVal FileName As String,
                                         ByVal EditedStrings As Collections.ObjectModel.ObservableCollection(Of StringEntry)) As Boolean
    Dim Fs As StreamWriter = Nothing ' file stream
    Dim LggCnt As Integer

    ' Nothing is written, so an existing file stays as it was.
    If EditedStrings.Count = 0 Then Return True

    ' The first entry sets the language count; every entry must have at least that many strings.
    LggCnt = EditedStrings(0).Strings.Count

    Try
      Dim Sb As New Text.StringBuilder
      ' First Prepare all the content in a string builder ...
      For Each StrgE As StringEntry In EditedStrings
        Dim Str As String = ""
        For L As Integer = 0 To LggCnt - 1
          Str += CsvField(StrgE.Strings(L).Value)
          If L <> LggCnt - 1 Then Str += ","
        Next
        Sb.AppendLine(CsvField(StrgE.Key) & "," & Str)    ' newline with CSV info
      Next

      ' ... then write it to file.
      Fs = New StreamWriter(FileName, False, System.Text.Encoding.Unicode)
      Fs.Write(Sb)

      Return True

    Catch ex As Exception
      Return False
    Finally
      Try
        If Fs IsNot Nothing Then
          Fs.Close()
        End If
      Catch
      End Try
    End Try

  End Function

  ' A field holding a comma, a quote or a line break is quoted, its quotes doubled, so that import
  ' reads it back whole. Other fields are written as they are.
  Private Shared Function CsvField(ByVal Value As String) As String
    If Value Is Nothing OrElse Value.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return Value
    Return """" & Value.Replace("""", """""") & """"
  End Function

  ' ----------------------------------------------------------------------------
  '                                IMPORT CSV
  ' ----------------------------------------------------------------------------
  '
  ' Parameters: 
  '   EditedStrings   : observable collection of key strings and their value for all languages
  '   LggCnt          : number of languages (values per key)
  '   FailedLineNumber: If a problem, this is where it went wrong at import
  ' Results:
  '   EditedStrings   : Filled with Content of CSV file.
  '   True/False      : Success / Failure
  ' 

  Public Shared Function ImportFromCsvFile(ByVal FileName As String,
                                           ByVal EditedStrings As Collections.ObjectModel.ObservableCollection(Of StringEntry),
                                           ByVal LggCnt As Integer,
                                           ByRef FailedLineNumber As Integer) As Boolean

    Dim Parser As FileIO.TextFieldParser = Nothing
    Dim NewItems As New List(Of StringEntry)    ' EditedStrings is only replaced once all lines are read

    Try
      Parser = New FileIO.TextFieldParser(FileName, System.Text.Encoding.Unicode)
      Parser.SetDelimiters(",")
      Parser.TrimWhiteSpace = False

      FailedLineNumber = 0
      Do
        Dim Fields() As String
        Dim NewItem As StringEntry

        ' Counted before the end check, so on failure this is the 1-based line that failed (a
        ' quoted value spanning lines counts once); after success it is the line count plus one.
        FailedLineNumber += 1

        If Parser.EndOfData Then Exit Do

        ' Commas split the fields, except inside a quoted field, as written by the export.
        Fields = Parser.ReadFields            ' Read one line of the CSV file content
        NewItem = New StringEntry(Fields(0), LggCnt)
        For L As Integer = 0 To LggCnt - 1
          ' A line with fewer than LggCnt + 1 fields throws and the import returns False; extra
          ' fields are ignored.
          NewItem.Strings(L) = New NotifyingString(Fields(L + 1))   ' L + 1: because L=0 is the Resource KEY; not its Value
        Next
        NewItems.Add(NewItem)

      Loop

      EditedStrings.Clear()    ' Remove eventual pre-existing items
      For Each Item As StringEntry In NewItems
        EditedStrings.Add(Item)
      Next

      Return True

    Catch ex As Exception
      Return False
    Finally
      Try
        If Parser IsNot Nothing Then
          Parser.Close()
        End If
      Catch
      End Try
    End Try
  End Function

End Class
