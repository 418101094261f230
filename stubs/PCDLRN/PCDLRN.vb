' A plain stand-in for the measuring program's automation type library (PCDLRN), which cannot be
' had here. It holds only what the ViewModel calls. Every Application object reports the state of
' the one running program, so its backing fields are shared.

Public Class Application

#Region " Active Part Program "
    Private Shared _ActivePartProgram As PartProgram
    Public ReadOnly Property ActivePartProgram As PartProgram
        Get
            Return _ActivePartProgram
        End Get
    End Property
#End Region

#Region " Visible "
    Private Shared _Visible As Boolean
    Public Property Visible As Boolean
        Get
            Return _Visible
        End Get
        Set(value As Boolean)
            _Visible = value
        End Set
    End Property
#End Region

#Region " Default Machine Name "
    Private Shared _DefaultMachineName As String
    Public ReadOnly Property DefaultMachineName As String
        Get
            Return _DefaultMachineName
        End Get
    End Property
#End Region

End Class

Public Class PartProgram
End Class
