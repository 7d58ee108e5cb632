''' <summary>
''' Describes one VPN connection entry: its name, a description, a host, and owned Authentication
''' and Transport objects. A new profile creates its own Authentication and Transport with their
''' defaults, so callers can set nested options immediately.
''' </summary>
<Serializable()>
<ComClass(VPNProfile.ClassId, VPNProfile.InterfaceId, VPNProfile.EventsId)>
Public Class VPNProfile

#Region "COM GUIDs"
    Public Const ClassId As String = "cc6dfcf5-eb61-43d7-a306-aa3d712ee2db"
    Public Const InterfaceId As String = "8e862da6-001b-4645-9c8b-afd3e0002f3e"
    Public Const EventsId As String = "93dc4a83-fc2f-47cf-a10a-19e667eb4927"
#End Region

#Region "VPNProfile Declarations"

    Private _ConnectionEntryName As String
    Private _Description As String
    Private _Host As String
    ''' <summary>
    ''' Each profile gets separate instances. Because these are reference types, assigning one
    ''' Authentication object to two profiles makes them share it.
    ''' </summary>
    Private _Authentication As New Authentication
    Private _Transport As New Transport


#End Region

#Region "VPNProfile Functions"

    ''' <summary>
    ''' The name is not checked for Nothing, empty values or uniqueness across ConnectionList.
    ''' </summary>
    Public Property ConnectionEntryName As String

        Get
            Return _ConnectionEntryName
        End Get
        Set(value As String)
            _ConnectionEntryName = Value
        End Set
    End Property

    Public Property Description As String

        Get
            Return _Description
        End Get
        Set(value As String)
            _Description = Value
        End Set
    End Property

    Public Property Host As String

        Get
            Return _Host
        End Get
        Set(value As String)
            _Host = Value
        End Set
    End Property

    Public Property Authentication As Authentication
        Get
            Return _Authentication
        End Get
        Set(value As Authentication)
            ' The setter accepts Nothing, which makes later member access through Authentication
            ' throw.
            _Authentication = Value
        End Set
    End Property

    Public Property Transport As Transport
        Get
            Return _Transport
        End Get
        Set(value As Transport)
            _Transport = Value
        End Set
    End Property

#End Region

End Class
