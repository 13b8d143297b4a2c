Partial Module mGeneral

#Region "Public Methods"

#End Region 'Public Methods

End Module
