Imports System.ServiceProcess
Imports ServiceControl

''' <summary>
''' The manager's status reads (New ServiceController(name).Status, Main.StatusAndServices.vb). It takes the place
''' of System.ServiceProcess.ServiceController, which needs the Windows service control manager
''' that Mono lacks, and asks the stand-in (stubs/ServiceControl) instead. As the real one does,
''' Status throws for a service that is not installed.
''' </summary>
Public Class ServiceController
    Implements IDisposable

    Private ReadOnly _name As String

    Public Sub New(ByVal name As String)
        _name = name
    End Sub

    Public ReadOnly Property Status As ServiceControllerStatus
        Get
            Return CType([Enum].Parse(GetType(ServiceControllerStatus), ServiceControlManager.GetStatus(_name)), ServiceControllerStatus)
        End Get
    End Property

    ''' <summary>Nothing is held open: each read asks the stand-in afresh.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
