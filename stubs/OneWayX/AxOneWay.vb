' Stand-in for AxOneWayX.AxOneWay, the OneWay licensing ActiveX control. It is a licence server, so
' it always refuses: no application data is found, no serial is valid, nothing is applied or
' stored, and no days are left. It makes and knows no key.
Namespace AxOneWayX

    Public Class AxOneWay
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        ' The designer's saved control state; the stand-in has nothing to restore from it.
        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>Looks up the stored licence data of the application: there is none.</summary>
        Public Function GetData(ByVal appId As String) As Boolean
            Return False
        End Function

        Public ReadOnly Property AppStatus As OneWayX.TxAppStatus
            Get
                Return OneWayX.TxAppStatus.APP_NOT_FOUND
            End Get
        End Property

        Public ReadOnly Property AppDaysLeft As Integer
            Get
                Return 0
            End Get
        End Property

        ''' <summary>Checks a serial for the application: none is valid.</summary>
        Public Function CheckSerial(ByVal appId As String, ByVal serial As String) As Boolean
            Return False
        End Function

        Public ReadOnly Property sSerialValid As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property sCustomInfo As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property sExpireDay As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property sExpireMonth As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property sExpireYear As Integer
            Get
                Return 0
            End Get
        End Property

        ''' <summary>Applies a serial to the application: it is refused.</summary>
        Public Function ApplySerial(ByVal appId As String, ByVal serial As String) As Boolean
            Return False
        End Function

        ''' <summary>Writes the application's status: it is refused and nothing is stored.</summary>
        Public Function SetData(ByVal appId As String, ByVal status As OneWayX.TxAppStatus, ByVal daysLeft As Integer) As Boolean
            Return False
        End Function

    End Class

End Namespace
