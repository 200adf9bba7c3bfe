Public Module defs

    ''' <summary>
    ''' The catalog layouts: socloz has 6 columns, kiki 4.
    ''' </summary>
    Public Enum outputFormatEnum
        socloz = 0
        kiki = 1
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
