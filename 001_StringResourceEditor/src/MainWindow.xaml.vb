' Edits the XAML string resource dictionaries that sit beside the running assembly, one file per
' base name and language, named like Labels_en.xaml. The constructor scans that folder for base
' names, and picking one in the combo box runs LoadAllResDic. That method loads every language
' file for the base, merges their keys into EditedStrings (one StringEntry per key, one slot per
' language) and rebuilds the grid columns. Save, export and import then work from EditedStrings.
' ListOfLgg's order is the shared index for columns, Strings slots and file names, so it must not
' change between load and save.
Imports System.IO
Imports System.Xml
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Markup
Imports Microsoft.Win32
Imports System.Collections.ObjectModel
Imports System.ComponentModel

''' <summary>
''' Interaction logic for MainWindow.xaml
''' </summary>
Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' Rows of the grid, one per key; saving, CSV export and import all read or write this
    ''' collection rather than the files.
    ''' </summary>
    Public Property EditedStrings As New ObservableCollection(Of StringEntry)
    Public Property ListOfBaseShortName As New List(Of String)
    ''' <summary>
    ''' Language suffixes of the loaded base, sorted; position i is slot i of every
    ''' StringEntry.Strings and grid column i+1.
    ''' </summary>
    Public Property ListOfLgg As List(Of String)

    ''' <summary>
    ''' Zero until a base name has been loaded, so loops sized by it run no times before then.
    ''' </summary>
    Public ReadOnly Property NumberOfLanguages As Integer
        Get
            If ListOfLgg Is Nothing Then Return 0
            Return ListOfLgg.Count
        End Get
    End Property

    Private AllStringFilesBaseName As List(Of String) = Nothing
    ''' <summary>
    ''' Header text of the previous sort click, compared in HeaderSortClick to decide between
    ''' toggling direction and starting ascending.
    ''' </summary>
    Private LastClicked As String = Nothing

    Public Sub New()
        ' This call is required by the InitializeComponent method.
        InitializeComponent()

        ' Insert code required on object creation below this point.

        AllStringFilesBaseName = AllStringFileBaseNames()
        If AllStringFilesBaseName Is Nothing OrElse AllStringFilesBaseName.Count = 0 Then
            ErrorMessageTextBlock.Text = "No language file resource dictionary found in String editor folder ( " & BasePath() & " )"
        End If

        For Each s As String In AllStringFilesBaseName
            ListOfBaseShortName.Add(System.IO.Path.GetFileNameWithoutExtension(s))
        Next

        ' When key changes are not allowed, both buttons stay disabled.
        If Application.CanWeAddOrRemoveAKey = False Then
            AddAStringButton.IsEnabled = False
            RemoveAStringButton.IsEnabled = False
        End If

    End Sub


    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        ' Set once the window is loaded so XAML bindings to this window's own properties resolve
        ' against it.
        Me.DataContext = Me
    End Sub

    ''' <summary>
    ''' Parses the file with XamlReader and returns Nothing on any failure, such as a missing file,
    ''' malformed XAML or a root that cannot be assigned to ResourceDictionary; LoadAllResDic then
    ''' uses an empty dictionary instead.
    ''' </summary>
    Public Function TryLoadResDictionnary(NewLanguageFileName As String) As ResourceDictionary

        Try
            ' ResDic will be the Dictionary that contains our labels 
            Using newXmlReader As XmlReader = XmlReader.Create(NewLanguageFileName)
                Dim newDic As ResourceDictionary = XamlReader.Load(newXmlReader)

                Return newDic
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Folder holding the executing assembly; every dictionary is read from and written to this
    ''' folder, never elsewhere.
    ''' </summary>
    Public Function BasePath() As String
        Return Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    ''' <summary>
    ''' Full paths of the .xaml files directly in WhichDir, or Nothing when the folder cannot be
    ''' enumerated, for example when it is missing or access is denied.
    ''' </summary>
    Public Function GetXamlFileNameFromDir(WhichDir As String) As List(Of String)
        Dim nl As List(Of String) = Nothing

        Try
            nl = Directory.EnumerateFiles(WhichDir, "*.xaml").ToList

        Catch ex As Exception
            nl = Nothing
        End Try

        Return nl
    End Function

    ''' <summary>
    ''' Keeps names whose third-to-last character is an underscore and drops the last three
    ''' characters, so Labels_en.xaml and Labels_fr.xaml both give Labels, kept once, while
    ''' Labels_fra.xaml or Readme.xaml give nothing. Returns Nothing when the folder cannot be
    ''' listed.
    ''' </summary>
    Public Function AllStringFileBaseNames() As List(Of String)
        Dim nl As List(Of String) = GetXamlFileNameFromDir(BasePath)
        Dim outList As List(Of String)

        If nl Is Nothing Then
            Return Nothing
        Else
            outList = New List(Of String)
            For Each s As String In nl
                Dim shortName As String = Path.GetFileNameWithoutExtension(s)
                If shortName.Length < 3 OrElse shortName.Substring(shortName.Length - 3, 1) <> "_" Then
                    Continue For ' this is not a res dic or at least not in the format que search
                End If

                shortName = shortName.Substring(0, shortName.Length - 3)

                If Not outList.Contains(shortName) Then
                    outList.Add(shortName)
                End If
            Next
        End If

        Return outList
    End Function


    ''' <summary>
    ''' Splits each file name at its last underscore and collects the suffix for every file whose
    ''' prefix matches FileBaseName case-insensitively. Main_Window_de.xaml gives prefix Main_Window
    ''' and language de. Unlike AllStringFileBaseNames, the suffix length is not checked here. The
    ''' result is de-duplicated and sorted, which fixes the language order used everywhere else.
    ''' </summary>
    Public Function LanguageForAFileBaseNames(FileBaseName) As List(Of String)
        Dim nl As List(Of String) = GetXamlFileNameFromDir(BasePath)
        Dim outList As List(Of String)
        Dim shortName As String
        Dim indexOfUnderLine As Integer
        Dim fileBase As String
        Dim lgg As String

        If nl Is Nothing Then
            Return Nothing
        Else
            outList = New List(Of String)
            For Each s As String In nl
                shortName = Path.GetFileNameWithoutExtension(s)
                indexOfUnderLine = shortName.LastIndexOf("_")
                If indexOfUnderLine < 0 Then
                    Continue For ' this is not a res dic or at least not in the format que search
                End If

                fileBase = shortName.Substring(0, indexOfUnderLine)
                If fileBase.ToLower <> FileBaseName.toLower Then
                    Continue For
                End If

                lgg = shortName.Substring(indexOfUnderLine + 1)
                If Not outList.Contains(lgg) Then
                    outList.Add(lgg)
                End If
            Next

            outList.Sort()
        End If

        Return outList
    End Function

    Public Sub LoadAllResDic(FileBaseName As String)
        Me.ListOfLgg = LanguageForAFileBaseNames(FileBaseName)
        EditedStrings.Clear()

        ' With no languages the entry list stays empty and the columns are not rebuilt.
        If Me.NumberOfLanguages = 0 Then
            Return
        End If

        Dim ListOfAllKeys As List(Of String) = New List(Of String)
        Dim ListOfAllResDic As List(Of ResourceDictionary) = New List(Of ResourceDictionary)

        For Each lgg As String In Me.ListOfLgg
            ' File name rebuilt from base, underscore and language, the same pattern SaveAllResDic
            ' writes back to.
            Dim ResDic As ResourceDictionary = TryLoadResDictionnary(Path.Combine(BasePath, FileBaseName & "_" & lgg & ".xaml"))

            If ResDic IsNot Nothing Then
                ' add all keys found in this dic to a list of all keys available in the dictionnaries in our context
                For Each keyInResDic In ResDic.Keys
                    If Not ListOfAllKeys.Contains(keyInResDic) Then
                        ListOfAllKeys.Add(keyInResDic)
                    End If
                Next
            Else
                ' build an empty Res dic
                ResDic = New ResourceDictionary
            End If

            ' Added even when loading failed, so ListOfAllResDic stays index-aligned with
            ' ListOfLgg.
            ListOfAllResDic.Add(ResDic)
        Next


        ' build a full list of all keys inside all ResDic. File will lack a few entries of course
        ' but at least, we will have all keys. Missing entries will thus appear as "--"
        For Each AString As String In ListOfAllKeys
            ' Pads every dictionary with "--" for keys it lacks, so each key has a value in every
            ' language; a key found only in the fr file shows "--" in the en column.
            For Each xDic As ResourceDictionary In ListOfAllResDic
                If Not xDic.Contains(AString) Then
                    xDic.Add(AString, "--")
                End If
            Next
        Next

        ' fills EditedStrings with all keys
        For Each AString As String In ListOfAllKeys
            Dim ThisStringEntry As StringEntry
            ' Created with one slot per language; the slots are filled by FillEditedStrings below.
            ThisStringEntry = New StringEntry(AString, Me.NumberOfLanguages)
            Me.EditedStrings.Add(ThisStringEntry)
        Next

        ' we can now fill the contents of EditedStrings and fill all strings from all ResDic
        Dim LggIndex As Integer = 0
        ' LggIndex advances with ListOfLgg, so dictionary i lands in Strings(i) and in the column
        ' BuildView gives language i.
        For Each lgg As String In Me.ListOfLgg
            Dim ThisResDic As ResourceDictionary = ListOfAllResDic(LggIndex)
            FillEditedStrings(Me.EditedStrings, ThisResDic, LggIndex)
            LggIndex += 1
        Next

        ' Columns are rebuilt last, after every slot holds a NotifyingString for the bindings to
        ' read.
        BuildView()
    End Sub

    ''' <summary>
    ''' Writes the dictionary's value for each entry's key into slot LggIndex as a new
    ''' NotifyingString, replacing whatever object was there; keys absent from the dictionary get
    ''' "--".
    ''' </summary>
    Public Sub FillEditedStrings(ThisStringEntryList As ObservableCollection(Of StringEntry), ThisResDic As ResourceDictionary, LggIndex As Integer)
        If ThisResDic Is Nothing Then
            Return
        End If

        For Each se As StringEntry In ThisStringEntryList
            Dim value As String
            If ThisResDic.Contains(se.Key) Then
                value = ThisResDic(se.Key)
            Else
                value = "--"
            End If

            se.Strings(LggIndex) = New NotifyingString(value)
        Next
    End Sub

    Public Sub BuildView()
        ' The first column, defined in XAML, is kept and all language columns are dropped and
        ' recreated, so reloading a base with fewer languages leaves no stale columns.
        Dim firstcolumn = StringEditListViewGridView.Columns(0)
        StringEditListViewGridView.Columns.Clear()
        StringEditListViewGridView.Columns.Add(firstcolumn)

        Dim i As Integer = 0
        For i = 0 To Me.NumberOfLanguages - 1
            Dim gridViewColumnHeaderi As New GridViewColumnHeader
            gridViewColumnHeaderi.Content = Me.ListOfLgg(i)
            gridViewColumnHeaderi.Width = 200
            gridViewColumnHeaderi.FontSize = 14

            Dim toThisCellTemplate As New DataTemplate
            Dim textBoxFactory As New FrameworkElementFactory(GetType(TextBox))

            ' For i = 1 the path is Strings[1].Value, binding the TextBox to the second language
            ' of that row's entry.
            Dim cellBinding As New Binding("Strings[" & i & "].Value")
            textBoxFactory.SetBinding(TextBox.TextProperty, cellBinding)
            textBoxFactory.SetValue(FrameworkElement.MarginProperty, New Thickness(2))
            toThisCellTemplate.VisualTree = textBoxFactory

            Dim gridViewColumni As New GridViewColumn With {.Header = gridViewColumnHeaderi, .CellTemplate = toThisCellTemplate}
            StringEditListViewGridView.Columns.Add(gridViewColumni)
        Next
    End Sub

    ''' <summary>
    ''' Changes the caller's variable through ByRef: Nothing or "" becomes "_", and "a,b" becomes
    ''' "a;b".
    ''' </summary>
    Public Sub NormalizeOneString(ByRef ThisString As String)
        If ThisString Is Nothing OrElse ThisString = "" Then
            ThisString = "_"
        End If

        ' removes all comma 
        ThisString = ThisString.Replace(",", ";")
    End Sub

    ''' <summary>
    ''' Returns the first entry whose Key equals KeyName under the = operator, or Nothing, so
    ''' callers test for a duplicate and get the entry in one pass.
    ''' </summary>
    Public Function ContainsKey(ThisListOfEntry As ObservableCollection(Of StringEntry), KeyName As String) As StringEntry
        For Each strEntry As StringEntry In ThisListOfEntry
            If strEntry.Key = KeyName Then
                Return strEntry
            End If
        Next

        Return Nothing
    End Function


    Private Sub ExportToCsvButton_Click(sender As Object, e As RoutedEventArgs)
        MessageBox.Show("Export Current Strings to a file." & vbNewLine & "Format is : KeyName,lgg1, lgg2, ... " & vbNewLine & "Choose Path/Name of .csv export file")

        Dim myDlg As New Microsoft.Win32.SaveFileDialog
        myDlg.Title = "Choose the .csv file you want to export to : "
        myDlg.Filter = "Comma Separated Values (*.csv)|*.csv"

        Dim result = myDlg.ShowDialog(Me)

        ' ShowDialog returns a nullable Boolean; Cancel or closing the dialog gives False or
        ' Nothing, and nothing is exported.
        If result = True Then
            If CsvImportExport.ExportToCsvFile(myDlg.FileName, EditedStrings) Then
                MessageBox.Show("Export successfull")
            Else
                MessageBox.Show("Export failed")
            End If
        End If
    End Sub

    Private Sub ImportFromCsv_Click(sender As Object, e As RoutedEventArgs)
        MessageBox.Show("Imports Strings from a csv file." & vbNewLine & "Format is : KeyName, lgg1, lgg2, ... " & vbNewLine & "Choose Path/Name of .csv file")

        Dim myDlg As New Microsoft.Win32.OpenFileDialog
        myDlg.Multiselect = False
        myDlg.Title = "Choose the .csv file you want to import from : "
        myDlg.Filter = "Comma Separated Values (*.csv)|*.csv"

        Dim result As Boolean? = myDlg.ShowDialog(Me)

        If result = True Then
            Dim lineNum As Integer = 0
            ' lineNum starts at 0 and is the value shown in the failure message.
            If CsvImportExport.ImportFromCsvFile(myDlg.FileName, EditedStrings, Me.NumberOfLanguages, lineNum) Then
                MessageBox.Show("Import successfull")
            Else
                MessageBox.Show("Import failed at line : " & lineNum)
            End If
        End If
    End Sub

    Private Sub AddAString_Click(sender As Object, e As RoutedEventArgs)
        ' The text typed in the dialog is read back through UserComment and becomes the new key
        ' name.
        Dim AddKDlg As New NewKey(Me, "Enter a new Key", "Please enter a new KeyName ended by Str. No space or special character allowed. expl : ConfirmStr , PushTheButtonStr, EventTypeStr ...", True, True)
        Dim result As Boolean? = AddKDlg.ShowDialog()

        If result = True Then
            ' ok, we have the new name of string. We must ensure it doesn't already exists
            Dim AlreadyExists As StringEntry
            AlreadyExists = ContainsKey(EditedStrings, AddKDlg.UserComment)

            ' Keys must be unique in EditedStrings, since saving adds each key to a
            ' ResourceDictionary.
            If AlreadyExists IsNot Nothing Then
                MessageBox.Show("This Key already exists :" & AddKDlg.UserComment)
                Return
            End If

            ' build an empty entry
            Dim NewEntry As New StringEntry(AddKDlg.UserComment, Me.NumberOfLanguages)
            ' Every language gets the same "--" placeholder that loading uses for missing entries;
            ' nothing reaches disk until Save.
            For i = 0 To Me.NumberOfLanguages - 1
                NewEntry.Strings(i) = New NotifyingString("--")
            Next

            EditedStrings.Add(NewEntry)

            MessageBox.Show("Key Added to the List : " & AddKDlg.UserComment & vbNewLine & vbNewLine & "(you need to save to validate changes)")
        End If
    End Sub

    ''' <summary>
    ''' The remove button is enabled only when a row is selected and key changes are allowed.
    ''' </summary>
    Private Sub StringEditListView_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        ' if an entry is selected in String edit List and keys may be removed, we can then erase it. Else, removeKey button is disabled
        If StringEditListView.SelectedIndex < 0 OrElse Application.CanWeAddOrRemoveAKey = False Then
            RemoveAStringButton.IsEnabled = False
        Else
            RemoveAStringButton.IsEnabled = True
        End If
    End Sub

    ''' <summary>
    ''' Removes the entry from EditedStrings only; the key leaves the files when Save rewrites them
    ''' from the list.
    ''' </summary>
    Private Sub RemoveThisStringButton_Click(sender As Object, e As RoutedEventArgs)
        Dim StringEntryToRemove As StringEntry
        StringEntryToRemove = StringEditListView.SelectedItem

        If StringEntryToRemove Is Nothing Then
            Return
        End If
        Dim ThisMessage As String = "Are you sure you want to remove this string ? " & vbNewLine & vbNewLine & "(you need to save to validate changes)" & vbNewLine
        ThisMessage = ThisMessage & "Key :" & StringEntryToRemove.Key & vbNewLine

        Dim result As MessageBoxResult = MessageBox.Show(Me, ThisMessage, "", MessageBoxButton.OKCancel)
        If result = MessageBoxResult.OK Then
            EditedStrings.Remove(StringEntryToRemove)
        End If
    End Sub

    Private Sub FileSelectComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim source As ComboBox = DirectCast(sender, ComboBox)
        If source.SelectedIndex < 0 Then
            Return
        End If

        ' The combo index is used directly into AllStringFilesBaseName, so the combo's items must
        ' follow that list's order.
        LoadAllResDic(Me.AllStringFilesBaseName.Item(source.SelectedIndex))

        If Me.EditedStrings.Count = 0 Then
            ErrorMessageTextBlock.Text = "No string inside the dictionaries"
        Else
            ErrorMessageTextBlock.Text = ""
        End If
    End Sub

    Private Sub ExitButton_Click(sender As Object, e As RoutedEventArgs)
        Dim result As MessageBoxResult = MessageBox.Show(Me, "This will exit. All unsaved changes will be lost. OK ?", "", MessageBoxButton.OKCancel)
        If result = MessageBoxResult.OK Then
            Me.Close()
        End If
    End Sub

    Private Sub SaveButton_Click(sender As Object, e As RoutedEventArgs)
        Dim result As MessageBoxResult = MessageBox.Show(Me, "This will save all changes made to " & LanguageFileComboBox.SelectedItem, "", MessageBoxButton.OKCancel)

        ' With no base name chosen there is nothing to save.
        If result = MessageBoxResult.OK AndAlso LanguageFileComboBox.SelectedIndex >= 0 Then
            ' Saves under the base name at the selected index, the same mapping used when loading.
            SaveAllResDic(AllStringFilesBaseName.ElementAt(LanguageFileComboBox.SelectedIndex))
        End If
    End Sub

    ''' <summary>
    ''' Overwrites one file per entry of ListOfLgg; a failed file is reported and the loop goes on
    ''' with the other languages.
    ''' </summary>
    Public Sub SaveAllResDic(FileBaseName As String)
        For LggIndex As Integer = 0 To Me.NumberOfLanguages - 1
            Dim FileName As String = Path.Combine(BasePath, FileBaseName & "_" & ListOfLgg.ElementAt(LggIndex) & ".xaml")
            If Not TrySaveResDictionnary(FileName, LggIndex) Then
                MessageBox.Show(Me, "Save failed : " & FileName)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a fresh dictionary from slot LggIndex of every entry, so removed keys disappear and
    ''' "--" placeholders are written as literal values.
    ''' </summary>
    Function TrySaveResDictionnary(ResDicFileName As String, LggIndex As Integer) As Boolean
        ' ResDic will be the Dictionary that will contain our labels 
        Dim ResDic As ResourceDictionary = New ResourceDictionary

        For Each SEntry As StringEntry In EditedStrings
            Dim KeyName = SEntry.Key
            Dim value As String = SEntry.Strings(LggIndex).Value

            ResDic.Add(KeyName, value)
        Next

        Dim sw As StreamWriter = Nothing

        Try
            Dim xam As String

            sw = New System.IO.StreamWriter(ResDicFileName)
            ' XamlWriter.Save turns the dictionary into XAML text; the Finally block closes the
            ' writer whether writing succeeded or not.
            xam = XamlWriter.Save(ResDic)
            sw.Write(xam)
            Return True

        Catch ex As Exception
            Return False

        Finally
            If sw IsNot Nothing Then
                sw.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sorts the grid's default view by the clicked header's text, used as a property name.
    ''' Clicking the same header again flips the direction, and clicking another header starts
    ''' ascending.
    ''' </summary>
    Private Sub HeaderSortClick(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim headerClicked As GridViewColumnHeader = TryCast(e.OriginalSource, GridViewColumnHeader)

        If headerClicked Is Nothing Then
            Return
        End If

        Dim header As String = headerClicked.Content

        If header Is Nothing Or header = "" Then
            Return
        End If

        Dim sortingDirection As ListSortDirection

        ' get the current sorting Dir
        Dim dataView As ICollectionView = CollectionViewSource.GetDefaultView(StringEditListView.Items)

        ' With no sort yet, sortingDirection keeps its default, Ascending.
        If dataView.SortDescriptions.Count > 0 Then
            Dim currentSortDescription As SortDescription = dataView.SortDescriptions(0)
            sortingDirection = currentSortDescription.Direction
        End If

        ' clear any current sort description
        dataView.SortDescriptions.Clear()

        ' sets a new sort description
        Dim newSortDirection As ListSortDirection = ListSortDirection.Ascending

        ' Both checks read the old sortingDirection, not the new value, so they cannot undo each
        ' other: Ascending becomes Descending and Descending becomes Ascending.
        If LastClicked = header Then
            ' we re click on the header. Either invert the current ascending/descending OR set default order
            If sortingDirection = ListSortDirection.Descending Then
                newSortDirection = ListSortDirection.Ascending
            End If

            If sortingDirection = ListSortDirection.Ascending Then
                newSortDirection = ListSortDirection.Descending
            End If
        End If

        Dim newSortDescription As SortDescription = New SortDescription(header, newSortDirection)
        dataView.SortDescriptions.Add(newSortDescription)

        LastClicked = header
        ' Refresh reapplies the new sort description to the grid rows.
        dataView.Refresh()

    End Sub
End Class
