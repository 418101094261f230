' Polls a PCDLRN automation application every two seconds on the UI dispatcher and mirrors its
' state into bindable properties for a WPF view. The constructor starts the timer. Each tick
' either reattaches or clears PCD, depending on PCDConnect's accessibility check, then derives the
' part-program and visibility flags. It then raises change notifications and asks WPF to requery
' command CanExecute. Most properties wrap a backing field and raise PropertyChanged, but
' PCDVisiblityToggle reads and writes the live application's Visible flag.
Imports PCDLRN
Imports System.Threading
Imports System.Windows.Input
Imports System.Windows.Threading
Public Class ViewModel_PCDConnect : Inherits ViewModel_Base

#Region " Dispatcher Timer "
    Private Sub Start_DispatcherTimer()
        _DispatcherTimer = New DispatcherTimer
        With _DispatcherTimer
            ' A DispatcherTimer ticks on the UI thread, so the tick handler can set bound
            ' properties directly.
            .Interval = New TimeSpan(0, 0, 2)
            AddHandler .Tick, AddressOf dispatcherTimer_Tick
            .IsEnabled = True
            .Start()
        End With
    End Sub

    Private Sub dispatcherTimer_Tick(sender As Object, e As EventArgs)
        ' When automation access fails, only IsPCDAccessible and PCD are cleared; the other flags
        ' keep their last values because the block below is skipped.
        If PCDConnect.IsPCDProcessAccessibleFromAutomation = True Then
            PCD = PCDConnect.GetPCDApplication
        Else
            IsPCDAccessible = False
            PCD = Nothing
        End If
        If Not PCD Is Nothing Then
            ' With no active part program a program may be executed, and with one open it may be
            ' modified instead, so these two flags are always opposites after this branch.
            If PCD.ActivePartProgram Is Nothing Then
                PCDCanPPExecute = True
                IsActivePPAccessible = False
            Else
                PCDCanPPExecute = False
                IsActivePPAccessible = True
            End If
            ' Assigning the toggle writes PCD.Visible back with its own value, so the visible
            ' effect is only the toggle's change notification.
            PCDVisiblityToggle = PCD.Visible
            IsPCDAccessible = True
            PCDDefaultMachine = PCD.DefaultMachineName
            If PCD.Visible = True Then
                IsPCDVisible = True
            Else
                IsPCDVisible = False
            End If
        End If
        OnPropertyChanged("IsPCDAccessible")
        OnPropertyChanged("IsActivePPAccessible")
        OnPropertyChanged("IsPCDVisible")
        ' Forces WPF to re-evaluate CanExecute on bound commands, because their conditions change
        ' through polling rather than through user input.
        CommandManager.InvalidateRequerySuggested()
    End Sub
    Private _DispatcherTimer As DispatcherTimer
#End Region

#Region " PCD "
    Private _PCD As PCDLRN.Application
    Public Property PCD As PCDLRN.Application
        Get
            Return _PCD
        End Get
        Set(value As PCDLRN.Application)
            _PCD = value
            OnPropertyChanged("PCD")
        End Set
    End Property

#Region " PCD Can Pp Execute "
    Private _PCDCanPPExecute As Boolean
    Public Property PCDCanPPExecute As Boolean
        Get
            Return _PCDCanPPExecute
        End Get
        Set(value As Boolean)
            _PCDCanPPExecute = value
            OnPropertyChanged("PCDCanPPExecute")
        End Set
    End Property
#End Region

#Region " PCD Accessible "
    Private _IsPCDAccessible As Boolean
    Public Property IsPCDAccessible As Boolean
        Get
            Return _IsPCDAccessible
        End Get
        Set(value As Boolean)
            _IsPCDAccessible = value
            OnPropertyChanged("IsPCDAccessible")
        End Set
    End Property
#End Region

#Region " PCD Visible "
    Private _IsPCDVisible As Boolean
    Public Property IsPCDVisible As Boolean
        Get
            Return _IsPCDVisible
        End Get
        Set(value As Boolean)
            _IsPCDVisible = value
            OnPropertyChanged("IsPCDVisible")
        End Set
    End Property
#End Region

#Region " PCD Can Modify Active PartProgram "
    Private _IsActivePPAccessible As Boolean
    Public Property IsActivePPAccessible As Boolean
        Get
            Return _IsActivePPAccessible
        End Get
        Set(value As Boolean)
            _IsActivePPAccessible = value
            OnPropertyChanged("IsActivePPAccessible")
        End Set
    End Property
#End Region

#Region " PCD Default Machine "
    Private _PCDDefaultMachine As String
    Public Property PCDDefaultMachine As String
        Get
            Return _PCDDefaultMachine
        End Get
        Set(value As String)
            _PCDDefaultMachine = value
            OnPropertyChanged("PCDDefaultMachine")
        End Set
    End Property
#End Region

#Region " PCD Visiblity "
    ''' <summary>
    ''' Reads through to the live application instead of a cached field, so it returns False
    ''' whenever PCD is Nothing.
    ''' </summary>
    Public Property PCDVisiblityToggle As Boolean
        Get
            If Not PCD Is Nothing Then
                Return PCD.Visible
            End If
            Return False
        End Get
        Set(value As Boolean)
            PCD.Visible = value
            OnPropertyChanged("PCDVisiblityToggle")
        End Set
    End Property
#End Region

#End Region

    ''' <summary>
    ''' Polling begins at construction, but the first refresh comes only after one two-second
    ''' interval, so until then the flags hold their defaults (False or Nothing).
    ''' </summary>
    Sub New()
        Start_DispatcherTimer()
    End Sub

End Class
