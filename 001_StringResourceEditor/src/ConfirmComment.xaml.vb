' Shows a modal question with an OK button, an optional Cancel button and an optional text box
' whose entry is checked as a key name. The window is its own data context, so each change to
' UserComment re-runs the check and raises change notifications for both properties; OK ends the
' dialog with a True result.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Windows

Public Class NewKey
  Implements INotifyPropertyChanged

  Private _UserComment As String
  Private _IsValidKeyName As Boolean

  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

  Public Property UserComment As String
    Get
      Return _UserComment
    End Get
    Set(value As String)
      _UserComment = value
      ' The whole name must be word characters ending in "Str", as the dialog asks: "ConfirmStr"
      ' passes, "my keyStr" and "KeyStrX" do not.
      IsValidKeyName = Regex.IsMatch(value, "^[\w]+Str$")
      NotifyPropertyChanged("UserComment")
    End Set
  End Property

  Public Property IsValidKeyName As Boolean
    Get
      Return _IsValidKeyName
    End Get
    Set(value As Boolean)
      _IsValidKeyName = value
      NotifyPropertyChanged("IsValidKeyName")
    End Set
  End Property

  Public Sub New(ByVal MyOwner As Window,
                 ByVal Title As String,
                 ByVal ConfirmQuestion As String,
                 ByVal UseComment As Boolean,
                 ByVal ShowCancel As Boolean)

    InitializeComponent()

    Owner = MyOwner
    Me.Title = Title
    ConfirmQuestionTextBlock.Text = ConfirmQuestion

    If Not UseComment Then
      EnterACommentTextBlock.Visibility = System.Windows.Visibility.Collapsed
      CommentTextBox.Visibility = System.Windows.Visibility.Collapsed
    Else
      ' Focus is only given when the text box stays visible.
      CommentTextBox.Focus()
    End If

    If Not ShowCancel Then
      ' With Cancel hidden, Escape activates OK, the only button left.
      OkButton.IsCancel = True
      CancelButton.Visibility = System.Windows.Visibility.Collapsed
    End If

    ' Bindings resolve against this window's own properties.
    Me.DataContext = Me
  End Sub

  Private Sub OkButton_Click(sender As Object, e As RoutedEventArgs)
    ' Setting DialogResult closes a window opened with ShowDialog, which returns True.
    DialogResult = True
  End Sub

  Public Sub NotifyPropertyChanged(ByVal PropName As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropName))
  End Sub

End Class
