' One row of a journal report, filled by Newtonsoft.Json from server fields and enriched for
' display. Setting the creator id looks up the account node name, and setting the date builds
' FormattedTime. The two name properties turn enum ids into descriptions on each read. The creator
' and date setters recompute only when the value differs from what is stored.
Imports System.Reflection

Public Class JournalReportItem
    Implements IDisposable

    Private _createdById As Long
    <Newtonsoft.Json.JsonProperty("createdById")>
    Public Property CreatedById() As Long
        Get
            Return _createdById
        End Get
        Set(value As Long)
            ' A creator id of 0 equals the field's default, so no lookup runs and Account keeps
            ' its NoPrivNode default.
            If value <> _createdById Then
                _createdById = value

                Account = mGeneral.GetUserNodeName(_createdById, False, True)
            End If
        End Set
    End Property

    <Newtonsoft.Json.JsonProperty("id")>
    Public Property Id() As Long

    Private _date As Date
    <Newtonsoft.Json.JsonProperty("createdDate")>
    Public Property DateTime() As Date
        Get
            Return _date
        End Get
        Set(value As Date)
            ' A date equal to the default Date value is skipped the same way, leaving
            ' FormattedTime as Nothing.
            If Date.Compare(value, _date) <> 0 Then
                _date = value

                FormattedTime = mGeneral.FormatSystemDateTime(_date, General.DateTimeFormat_Enum.DateTime, General.Format_Enum.FromServer, True, False, True)
            End If
        End Set
    End Property

    Public ReadOnly Property ActionName()
        Get
            Try
                ' Describes JournalActionTypeId, while ActionTypeName describes ApiNameId instead.
                ' A failure is logged under the getter's runtime name (get_ActionName) and yields
                ' an empty string.
                Return mGeneral.GetEnumDescription(JournalActionTypeId, True)
            Catch ex As Exception
                mGeneral.AddLog(String.Format("Error in {0}: ", MethodInfo.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
            End Try

            Return String.Empty
        End Get
    End Property

    <Newtonsoft.Json.JsonProperty("apiNameId")>
    Public Property ApiNameId() As General.JournalEnum

    Public ReadOnly Property ActionTypeName()
        Get
            Try
                Return mGeneral.GetEnumDescription(ApiNameId, True)
            Catch ex As Exception
                mGeneral.AddLog(String.Format("Error in {0}: ", MethodInfo.GetCurrentMethod().Name) & ex.Message, General.LogType_Enum._Error, ex)
            End Try

            Return String.Empty
        End Get
    End Property

    <Newtonsoft.Json.JsonProperty("journalActionTypeId")>
    Public Property JournalActionTypeId() As General.TrxLogAction_Enum

    <Newtonsoft.Json.JsonProperty("ipAddress")>
    Public Property IpAddress() As String

    <Newtonsoft.Json.JsonProperty("affectedName")>
    Public Property AffectedName() As String

    Private _formattedTime As String
    Public Property FormattedTime() As String
        Get
            Return _formattedTime
        End Get
        Set(ByVal value As String)
            ' Nothing and an empty string compare equal here, so swapping one for the other is
            ' skipped.
            If value <> _formattedTime Then
                _formattedTime = value
            End If
        End Set
    End Property

    Public Property Account As String = My.Resources.GeneralStrings.NoPrivNode

#Region "IDisposable Support"
    Private _disposed As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            _disposed = True
        End If
    End Sub
#End Region

End Class
