Public Class NotifyingString
  Implements System.ComponentModel.INotifyPropertyChanged

  ' One language value of a StringEntry. A grid cell's TextBox binds Value two-way.

  Private _Value As String

  Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

  Public Sub New(ByVal Value As String)
    _Value = Value
  End Sub

  Public Property Value As String
    Get
      Return _Value
    End Get
    Set(value As String)
      _Value = value
      RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Value"))
    End Set
  End Property

End Class
