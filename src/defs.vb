Public Module defs

    ''' <summary>
    ''' The catalog layouts. The settings dialog names them after its radio buttons, cCatalog after
    ''' the layouts: dravavik is the 6-column socloz layout, alrania the 4-column kiki one.
    ''' </summary>
    Public Enum outputFormatEnum
        socloz = 0
        kiki = 1
        dravavik = socloz
        alrania = kiki
    End Enum

    ''' <summary>
    ''' The connection string of the Detail database.
    ''' </summary>
    Public ReadOnly Property cxString() As String
        Get
            Return My.Settings.DetailConnectionString
        End Get
    End Property

End Module
