' Holds one catalog item for data binding, where each setter stores its field and raises
' PropertyChanged. Some setters announce a derived read-only display property instead of their own
' name, so bound views re-read the text form. DownloadImage fetches the picture from ImageUrl,
' keeps a 64x64 copy in imageElement, and then raises ImageDownloaded through the caller form
' whether or not the fetch worked. Dispose frees that bitmap. GaldarixTotal is a small bindable
' record of a property name, a value and a category.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Telerik.WinControls.UI
Imports System.Net
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


Public Class GaldaRixItem
    Implements IDisposable, INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Every setter here passes its name explicitly, so the CallerMemberName default is not relied
    ''' on.
    ''' </summary>
    Private Sub NotifyPropertyChanged(<CallerMemberName> Optional ByVal propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Property Id As Int64
        Get
            Return _Id
        End Get
        Set(value As Int64)
            _Id = value
            NotifyPropertyChanged("Id")
        End Set
    End Property
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
            NotifyPropertyChanged("Name")
        End Set
    End Property
    Public Property Description As String
        Get
            Return _Description
        End Get
        Set(value As String)
            _Description = value
            NotifyPropertyChanged("Description")
        End Set
    End Property
    Public Property ScriptId As Int64
        Get
            Return _ScriptId
        End Get
        Set(value As Int64)
            _ScriptId = value
            ' Raises "Script" rather than "ScriptId", so bindings to Script re-read the name that
            ' mGeneral.GetCurrencyName gives for the new id.
            NotifyPropertyChanged("Script")
        End Set
    End Property
    Public ReadOnly Property Script As String
        Get
            ' Looked up on every read and not cached, so it follows whatever that lookup returns
            ' at the time.
            Return mGeneral.GetCurrencyName(_ScriptId)
        End Get
    End Property
    Public Property Code As String
        Get
            Return _Code
        End Get
        Set(value As String)
            _Code = value
            NotifyPropertyChanged("Code")
        End Set
    End Property
    Public Property Weight As Decimal
        Get
            Return _Weight
        End Get
        Set(value As Decimal)
            _Weight = value
            NotifyPropertyChanged("Weight")
        End Set
    End Property
    Public Property VAT As Decimal
        Get
            Return _VAT
        End Get
        Set(value As Decimal)
            _VAT = value
            NotifyPropertyChanged("VAT")
        End Set
    End Property
    Public Property Premium As Decimal
        Get
            Return _Premium
        End Get
        Set(value As Decimal)
            _Premium = value
            NotifyPropertyChanged("Premium")
        End Set
    End Property
    Public Property DeliveryCharges As Decimal
        Get
            Return _DeliveryCharges
        End Get
        Set(value As Decimal)
            _DeliveryCharges = value
            NotifyPropertyChanged("DeliveryCharges")
        End Set
    End Property
    Public Property MakingCharges As Decimal
        Get
            Return _MakingCharges
        End Get
        Set(value As Decimal)
            _MakingCharges = value
            NotifyPropertyChanged("MakingCharges")
        End Set
    End Property
    Public Property ListAvailableBranches As List(Of Long)
        Get
            Return _ListAvailableBranches
        End Get
        Set(value As List(Of Long))
            _ListAvailableBranches = value
            ' Raises "AvailableBranches" so the comma-joined text column refreshes when the list
            ' is replaced; changes made inside the same list raise nothing.
            NotifyPropertyChanged("AvailableBranches")
        End Set
    End Property
    Public ReadOnly Property AvailableBranches As String
        Get
            ' Gives an empty string when the list is Nothing or souqBranchesDic is empty. Ids
            ' missing from the dictionary are skipped: list {1,5} with only key 1 named "A" gives
            ' "A".
            If ListAvailableBranches IsNot Nothing AndAlso souqBranchesDic.Count > 0 Then
                Return String.Join(",", ListAvailableBranches.Where(Function(branchId) souqBranchesDic.ContainsKey(branchId)).Select(Function(x) souqBranchesDic(x).Name).ToList())
            Else
                Return ""
            End If
        End Get
    End Property
    Public Property ImageUrl As String
        Get
            Return _ImageUrl
        End Get
        Set(value As String)
            _ImageUrl = value
            NotifyPropertyChanged("ImageUrl")
        End Set
    End Property
    Public Property IsEnabled As Boolean
        Get
            Return _IsEnabled
        End Get
        Set(value As Boolean)
            _IsEnabled = value
            ' Raises "Enabled" so the Yes/No text column is refreshed.
            NotifyPropertyChanged("Enabled")
        End Set
    End Property
    Public ReadOnly Property Enabled As String
        Get
            ' IIf returns Object, which is converted back to String on return.
            Return IIf(_IsEnabled = True, "Yes", "No")
        End Get
    End Property
    ''' <summary>
    ''' Blocks on the network download. Because the event is marshalled through callerForm, this
    ''' method can run on a background thread.
    ''' </summary>
    Public Sub DownloadImage(callerForm As Form)

        'Download Image
        Try
            Dim client As New WebClient
            ' Any failure here, such as a network error, an empty or invalid URL, or data that is
            ' not an image, is caught below and leaves imageElement Nothing.
            Dim img As Bitmap = Bitmap.FromStream(New MemoryStream(client.DownloadData(ImageUrl)))
            If img IsNot Nothing Then
                ' Records the size before any resizing, so callers can still see the source
                ' dimensions. For example, a 200x150 image stores 200x150 here and is then
                ' stretched to 64x64.
                realImageSize = img.Size
                If img.Width = 64 AndAlso img.Height = 64 Then
                    imageElement = img
                Else
                    Dim newImg = ResizeImage(img, 64, 64)
                    ' The resized copy is independent of the source, so the original is freed. A
                    ' source that is already 64x64 is kept as is and not copied.
                    img.Dispose()

                    If newImg IsNot Nothing Then
                        imageElement = newImg
                    End If
                End If
            End If
        Catch ex As Exception
            ' Handlers of ImageDownloaded must check imageElement for Nothing, since the event is
            ' raised after a failure too.
            imageElement = Nothing
        End Try

        ' Runs only after imageElement has been set or cleared, so handlers see the final state.
        callerForm.InvokeIfRequired(
                Sub()
                    RaiseEvent ImageDownloaded()
                End Sub)
    End Sub
    Public realImageSize As Size
    Public Event ImageDownloaded()
    Public Shared Function ResizeImage(ByVal InputImage As Image, width As Integer, height As Integer) As Image
        ' Stretches to exactly the given size without keeping the aspect ratio.
        Return New Bitmap(InputImage, New Size(width, height))
    End Function
    Private _Id As Int64
    Private _Name As String
    Private _Description As String
    Private _ScriptId As Int64
    Private _Script As String
    Private _Code As String
    Private _Weight As Decimal
    Private _VAT As Decimal
    Private _Premium As Decimal
    Private _DeliveryCharges As Decimal
    Private _MakingCharges As Decimal
    Private _ListAvailableBranches As List(Of Long)
    Private _ImageUrl As String
    Private _IsEnabled As Boolean
    Private _Enabled As String
    ''' <summary>
    ''' Owned by this item; Dispose frees it and sets it to Nothing.
    ''' </summary>
    Public imageElement As Bitmap

    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        'dispose managed and unmanaged objects
        Dispose(True)

        'prevent garbage collector from calling finalize thus saving system resources
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Releases the downloaded image and sets the flag, so any later call returns at once.
    ''' </summary>
    Protected Sub Dispose(disposing As Boolean)
        If _disposed Then
            'already disposed
            Return
        End If
        ' Only Dispose() calls this, always with True, so the bitmap is freed on that path.
        If disposing AndAlso imageElement IsNot Nothing Then
            imageElement.Dispose()
            imageElement = Nothing
        End If
        _disposed = True
    End Sub
End Class

''' <summary>
''' Bindable name/value/category row; its Dispose only sets a flag, since it holds nothing to
''' release.
''' </summary>
Public Class GaldarixTotal
    Implements INotifyPropertyChanged, IDisposable
    Private _propertyName As String
    Private _value As String
    Private _category As String
    Public Property PropertyName As String
        Get
            Return _propertyName
        End Get
        Set(ByVal value As String)
            _propertyName = value
            OnPropertyChanged("PropertyName")
        End Set
    End Property
    Public Property Value As String
        Get
            Return _value
        End Get
        Set(ByVal value As String)
            _value = value
            OnPropertyChanged("Value")
        End Set
    End Property
    Public Property Category As String
        Get
            Return _category
        End Get
        Set(ByVal value As String)
            _category = value
            OnPropertyChanged("Category")
        End Set
    End Property
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Exceptions thrown by handlers are swallowed so a setter never fails. Handlers after the
        ' one that threw are not run for that change.
        Try
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        Catch ex As Exception
        End Try
    End Sub
    Private _disposed As Boolean
    Public Sub Dispose() Implements IDisposable.Dispose
        'dispose managed and unmanaged objects
        Dispose(True)

        'prevent garbage collector from calling finalize thus saving system resources
        GC.SuppressFinalize(Me)
    End Sub
    Protected Sub Dispose(disposing As Boolean)
        If _disposed Then
            'already disposed
            Return
        End If
        ' Holds nothing to release; the flag only makes repeated calls return at once.
        _disposed = True
    End Sub
End Class
