''' <summary>
''' Holds a profile's tunneling options. Tunneling is enabled over UDP by default, with port 10000
''' and a peer response time of 90. TunnelingTypeName derives a display label from IPSecOver. The
''' other properties only store values, with no validation.
''' </summary>
<Serializable()> _
<ComClass(Transport.ClassId, Transport.InterfaceId, Transport.EventsId)> _
Public Class Transport

#Region "COM GUIDs"
    Public Const ClassId As String = "5fefd39c-bb3b-45e5-844c-93b04063cc75"
    Public Const InterfaceId As String = "db5a5450-481b-4ad3-84a9-87b1cc8e3eab"
    Public Const EventsId As String = "479ad09b-13e6-40f2-bf22-d0b5ef7576c9"
#End Region

#Region "Declarations"

    Public Enum TunnelingType
        UDP
        TCP
    End Enum

    Private _EnableTransportTunneling As Boolean = True
    Private _IPSecOver As TunnelingType = TunnelingType.UDP
    ''' <summary>
    ''' The port defaults to 10000, and it is stored even while IPSecOver is UDP.
    ''' </summary>
    Private _TCPPort As Integer = 10000
    Private _AllowLocalLANAccess As Boolean = False
    ''' <summary>
    ''' The default is 90. The code does not define a unit.
    ''' </summary>
    Private _PeerResponseTime As Integer = 90

#End Region


#Region "Methods/Functions"

    Public Property EnableTransportTunneling As Boolean
        Get
            Return _EnableTransportTunneling
        End Get
        Set(value As Boolean)
            _EnableTransportTunneling = Value
        End Set
    End Property

    Public Property IPSecOver As TunnelingType
        Get
            Return _IPSecOver
        End Get
        Set(value As TunnelingType)
            _IPSecOver = Value
        End Set
    End Property

    Public ReadOnly Property TunnelingTypeName As String
        Get
            ' The label reads the IPSecOver property, not the field. TCP gives "IPSec/TCP", and
            ' every other value gives "IPSec/UDP", whether that is UDP or an out-of-range cast
            ' such as 5.
            Select Case IPSecOver
                Case TunnelingType.TCP
                    Return "IPSec/TCP"

                Case Else
                    Return "IPSec/UDP"
            End Select
        End Get
    End Property

    Public Property TCPPort As Integer
        Get
            Return _TCPPort
        End Get
        Set(value As Integer)
            ' Any Integer is accepted here, including 0, negative numbers or values above 65535.
            _TCPPort = Value
        End Set
    End Property

    Public Property AllowLocalLANAccess As Boolean
        Get
            Return _AllowLocalLANAccess
        End Get
        Set(value As Boolean)
            _AllowLocalLANAccess = Value
        End Set
    End Property

    Public Property PeerResponseTime As Integer
        Get
            Return _PeerResponseTime
        End Get
        Set(value As Integer)
            _PeerResponseTime = Value
        End Set
    End Property


#End Region


End Class
