''' <summary>
''' Holds one log level for each of ten components, and each level starts at Low. The properties
''' only store and return values, with no range check. Other code can compare or serialize the
''' levels by their numeric order. Every property maps one-to-one to its field. ConnectionManger is
''' spelled differently from its field, and callers and COM clients bind to that spelling.
''' </summary>
<Serializable()>
<ComClass(LogSettings.ClassId, LogSettings.InterfaceId, LogSettings.EventsId)>
Public Class LogSettings

#Region "COM GUIDs"
    Public Const ClassId As String = "4631fdfa-6314-4345-9c8c-870c610a66a2"
    Public Const InterfaceId As String = "86863435-c4b9-4fe2-9fb7-a9c4d8337b01"
    Public Const EventsId As String = "3d68129e-2275-4ebb-8c8a-c289e0da0f07"
#End Region

#Region "LogSettings Declarations"

    ''' <summary>
    ''' The members get the implicit values Disabled=0, Low=1, Medium=2 and High=3. Inserting or
    ''' reordering members shifts the stored numbers and any comparison such as level &gt;= Medium.
    ''' </summary>
    Public Enum LogLevel
        Disabled
        Low
        Medium
        High
    End Enum

    ''' <summary>
    ''' All ten fields default to Low, so an unconfigured object logs at Low everywhere rather than
    ''' being disabled.
    ''' </summary>
    Private _IKE As LogLevel = LogLevel.Low
    Private _ConnectionManager As LogLevel = LogLevel.Low
    Private _Daemon As LogLevel = LogLevel.Low
    Private _UserAuth As LogLevel = LogLevel.Low
    Private _Certificates As LogLevel = LogLevel.Low
    Private _IPSec As LogLevel = LogLevel.Low
    Private _CommandLine As LogLevel = LogLevel.Low
    Private _GUI As LogLevel = LogLevel.Low
    Private _PPP As LogLevel = LogLevel.Low
    Private _Firewall As LogLevel = LogLevel.Low

#End Region


#Region "LogSettings Functions"

    Public Property IKE As LogLevel
        Get
            Return _IKE
        End Get
        Set(value As LogLevel)
            ' The setter accepts any LogLevel value, including an integer cast outside the four
            ' defined members.
            _IKE = Value
        End Set
    End Property

    ''' <summary>
    ''' The public name ConnectionManger backs _ConnectionManager, so renaming either one changes
    ''' the surface that callers and COM clients use.
    ''' </summary>
    Public Property ConnectionManger As LogLevel
        Get
            Return _ConnectionManager
        End Get
        Set(value As LogLevel)
            _ConnectionManager = Value
        End Set
    End Property

    Public Property Daemon As LogLevel
        Get
            Return _Daemon
        End Get
        Set(value As LogLevel)
            _Daemon = Value
        End Set
    End Property

    Public Property UserAuth As LogLevel
        Get
            Return _UserAuth
        End Get
        Set(value As LogLevel)
            _UserAuth = Value
        End Set
    End Property

    Public Property Certificates As LogLevel
        Get
            Return _Certificates
        End Get
        Set(value As LogLevel)
            _Certificates = Value
        End Set
    End Property

    Public Property IPSec As LogLevel
        Get
            Return _IPSec
        End Get
        Set(value As LogLevel)
            _IPSec = Value
        End Set
    End Property

    Public Property CommandLine As LogLevel
        Get
            Return _CommandLine
        End Get
        Set(value As LogLevel)
            _CommandLine = Value
        End Set
    End Property

    Public Property GUI As LogLevel
        Get
            Return _GUI
        End Get
        Set(value As LogLevel)
            _GUI = Value
        End Set
    End Property

    Public Property PPP As LogLevel
        Get
            Return _PPP
        End Get
        Set(value As LogLevel)
            _PPP = Value
        End Set
    End Property

    Public Property Firewall As LogLevel
        Get
            Return _Firewall
        End Get
        Set(value As LogLevel)
            _Firewall = Value
        End Set
    End Property


#End Region


End Class
