Partial Module Dome_TopLevel_Command

    ''' <summary>
    ''' The main window's layouts that ButtonMinMaxInterface cycles through (Def_FormSizeState).
    ''' </summary>
    Public Enum FormSizeDefault As Integer
        Show_All = 1
        Show_Interface = 2
        Small_Size = 3
    End Enum

End Module
