''' <summary>
''' A timestamped log line for a grid. The raw LogTime is hidden from browsing and shown instead
''' through the formatted LogDateString column. Setters raise PropertyChanged only when the value
''' actually differs, so bound views refresh on real edits.
''' </summary>
Public Class LiquidationCockpitLog
    Implements System.ComponentModel.INotifyPropertyChanged, IDisposable

    Private _logDate As Date
    <System.ComponentModel.Browsable(False)>
    Public Property LogTime() As Date
        Get
            Return _logDate
        End Get
        Set(value As Date)
            If Date.Compare(value, _logDate) <> 0 Then
                _logDate = value

                ' Announces the display column rather than LogTime, since the grid shows
                ' LogDateString and LogTime is hidden.
                NotifyPropertyChanged("LogDateString")
            End If
        End Set
    End Property

    <System.ComponentModel.DisplayName("Time")>
    Public ReadOnly Property LogDateString As String
        Get
            ' Formatted anew from LogTime on every read, so no cached string can go stale.
            Return mGeneral.FormatSystemDateTime(LogTime, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.Same, True, True, True)
        End Get
    End Property

    Private _logText As String
    <System.ComponentModel.DisplayName("Log")>
    Public Property LogText() As String
        Get
            Return _logText
        End Get
        Set(value As String)
            ' VB string comparison treats Nothing and an empty string as equal, so assigning one
            ' over the other raises no event.
            If value <> _logText Then
                _logText = value
                NotifyPropertyChanged("LogText")
            End If
        End Set
    End Property

#Region "[NotifyPropertyChanged]"
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Private Sub NotifyPropertyChanged(ByVal info As String)
        ' An exception thrown by any subscriber is swallowed, so a failing handler never breaks
        ' the setter that changed the value.
        Try
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region
End Class
