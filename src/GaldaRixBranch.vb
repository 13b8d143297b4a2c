Imports System.ComponentModel

''' <summary>
''' An E-Souq branch as the program keeps it in souqBranchesDic and BranchesBindingList. Name and
''' Address raise PropertyChanged, so a grid bound to the list shows an edit in place.
''' </summary>
Public Class GaldaRixBranch
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private _Name As String
    Private _Address As String

    Public Property Id As Long

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Name"))
        End Set
    End Property

    Public Property Address As String
        Get
            Return _Address
        End Get
        Set(value As String)
            _Address = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Address"))
        End Set
    End Property

End Class
