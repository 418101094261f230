''' <summary>
''' Checks that PCDConnect detects a process named PCDLRN, and that ViewModel_PCDConnect's toggle
''' shows and hides the program and announces each change.
''' </summary>
Public Class ViewModel_PCDConnectTests

    <Fact>
    Public Sub FindsTheRunningProgram()
        ' Fails if a PCDLRN process already runs.
        Assert.False(PCDConnect.IsPCDProcessAccessibleFromAutomation)
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        ' A copy of sleep named PCDLRN is found by GetProcessesByName; the argument 60 keeps it
        ' running through the asserts until Finally kills it.
        File.Copy("/bin/sleep", Path.Combine(folder, "PCDLRN"))
        Dim program As Process = Process.Start(Path.Combine(folder, "PCDLRN"), "60")
        Try
            Assert.True(PCDConnect.IsPCDProcessAccessibleFromAutomation)
            Assert.IsType(Of PCDLRN.Application)(PCDConnect.GetPCDApplication)
        Finally
            program.Kill()
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub ShowsAndHidesTheProgram()
        Dim viewModel As New ViewModel_PCDConnect
        Assert.False(viewModel.PCDVisiblityToggle)
        viewModel.PCD = PCDConnect.GetPCDApplication
        Dim changed As New List(Of String)
        AddHandler viewModel.PropertyChanged, Sub(sender, e) changed.Add(e.PropertyName)
        viewModel.PCDVisiblityToggle = True
        ' A fresh Application reads the shared Visible field, so it sees what the toggle set.
        Assert.True(PCDConnect.GetPCDApplication.Visible)
        viewModel.PCDVisiblityToggle = False
        Assert.False(PCDConnect.GetPCDApplication.Visible)
        Assert.Equal({"PCDVisiblityToggle", "PCDVisiblityToggle"}, changed)
    End Sub

End Class
