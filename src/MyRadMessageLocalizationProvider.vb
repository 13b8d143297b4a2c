' Replaces the Yes and No button captions of Telerik message boxes and keeps the base text for
' every other id.
Imports Telerik.WinControls

Public Class MyRadMessageLocalizationProvider
    Inherits Telerik.WinControls.RadMessageLocalizationProvider

    'override the getLocalizedString method and return your desired string

    Public Overrides Function GetLocalizedString(ByVal id As String) As String
        Select Case id
            Case Telerik.WinControls.RadMessageStringID.Yes
                ' The ampersand makes the next letter the button's keyboard access key, here
                ' Alt+Y.
                Return "&Yes"
            Case Telerik.WinControls.RadMessageStringID.No
                Return "&No"
            Case Else
                Return MyBase.GetLocalizedString(id)
        End Select
    End Function

End Class
