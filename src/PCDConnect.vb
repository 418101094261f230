''' <summary>
''' Reaches the measuring program through its automation server.
''' </summary>
Public Module PCDConnect

    ''' <summary>
    ''' True while the measuring program's executable, PCDLRN, runs.
    ''' </summary>
    Public Function IsPCDProcessAccessibleFromAutomation() As Boolean
        Return Process.GetProcessesByName("PCDLRN").Length > 0
    End Function

    ''' <summary>
    ''' The running program's automation object.
    ''' </summary>
    Public Function GetPCDApplication() As PCDLRN.Application
        Return CreateObject("PCDLRN.Application")
    End Function

End Module
