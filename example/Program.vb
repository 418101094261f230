''' <summary>
''' What a view bound to ViewModel_PCDConnect sees: each change it announces, and the program's
''' window shown or hidden for each argument "show" or "hide".
''' </summary>
Module Program

    Sub Main(args As String())
        Dim viewModel As New ViewModel_PCDConnect
        AddHandler viewModel.PropertyChanged, Sub(sender, e) Console.WriteLine("changed: " & e.PropertyName)
        If PCDConnect.IsPCDProcessAccessibleFromAutomation = False Then
            Console.WriteLine("No PCDLRN process runs.")
            Return
        End If
        viewModel.PCD = PCDConnect.GetPCDApplication
        For Each arg As String In args
            If arg = "show" Or arg = "hide" Then
                viewModel.PCDVisiblityToggle = (arg = "show")
                Console.WriteLine(arg & ": Visible = " & PCDConnect.GetPCDApplication.Visible)
            End If
        Next
    End Sub

End Module
