Partial Module mGeneral

#Region "Public Methods"

    ''' <summary>
    ''' Numeric values must match the Windows PROCESS_DPI_AWARENESS constants; never renumber.
    ''' </summary>
    Private Enum Process_DPI_Awareness
        Process_DPI_Unaware = 0
        Process_System_DPI_Aware = 1
        Process_Per_Monitor_DPI_Aware = 2
    End Enum

#End Region 'Public Methods

End Module
