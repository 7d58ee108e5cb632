''' <summary>
''' Holds the login settings for one connection: a name, a password, an authentication mode and two
''' flags. Every property stores and returns its value without checking it. ConfirmPasswords is the
''' only logic, and it compares two strings the caller passes in. It never reads or writes the
''' stored Password. The class is serializable and exposed to COM.
''' </summary>
<Serializable()>
<ComClass(Authentication.ClassId, Authentication.InterfaceId, Authentication.EventsId)>
Public Class Authentication

#Region "COM GUIDs"
    ''' <summary>
    ''' These three GUIDs fix the class's COM identity, so changing them breaks COM clients
    ''' registered against the old values.
    ''' </summary>
    Public Const ClassId As String = "c9a188f7-05bd-471f-93b2-6a32a65c1d04"
    Public Const InterfaceId As String = "a506823f-a688-4035-9fa0-8be270daebcf"
    Public Const EventsId As String = "7877cc62-5638-47b9-b65c-d17c7bc4ba17"
#End Region

#Region "Declarations for the Class"
    Private _Name As String
    Private _Password As String

#End Region

#Region "Authentication Type and Options"

    Public Enum AuthType
        Group
        MutualGroup
        Certificate
    End Enum

    ''' <summary>
    ''' A new object starts in Group mode, with both flags False.
    ''' </summary>
    Private _AuthenticationType As AuthType = AuthType.Group
    Private _SendCAChain As Boolean = False
    Private _AllowLANAccess As Boolean = False
#End Region

#Region "Methods/Functions for the Class"

    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    Public Property Password As String
        Get
            Return _Password
        End Get
        Set(value As String)
            _Password = value
        End Set
    End Property

    Public Property AuthenticationType As AuthType
        Get
            Return _AuthenticationType
        End Get
        Set(value As AuthType)
            _AuthenticationType = value
        End Set
    End Property

    Public Property AllowLANAccess As Boolean
        Get
            Return _AllowLANAccess
        End Get
        Set(value As Boolean)
            _AllowLANAccess = value
        End Set
    End Property

    Public Property SendCAChain As Boolean
        Get
            Return _SendCAChain
        End Get
        Set(value As Boolean)
            _SendCAChain = value
        End Set
    End Property

    Public Function ConfirmPasswords(password As String, confirmPassword As String) As Boolean
        ' Because VB string comparison treats Nothing as "", a Nothing password fails the <> ""
        ' test. For example, ("abc","abc") gives True, while ("","") and (Nothing,Nothing) give
        ' False. And evaluates all three tests, unlike AndAlso.
        If password = confirmPassword And password <> "" And password IsNot Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Class
