''' <summary>
''' Acts as the root object that holds every connection profile plus one shared LogSettings. The
''' whole graph serializes together because every class in it is Serializable. AddVPNProfile appends
''' through the ConnectionList property, so it works on whatever list is currently assigned.
''' </summary>
<Serializable()>
<ComClass(VPNClientData.ClassId, VPNClientData.InterfaceId, VPNClientData.EventsId)>
Public Class VPNClientData

#Region "COM GUIDs"
    Public Const ClassId As String = "cd4c76f9-6663-4bb4-be70-c9466645cdf4"
    Public Const InterfaceId As String = "b413c8ae-a7b5-4cdb-8627-91bcfa2489c3"
    Public Const EventsId As String = "83a27eae-7796-4a71-99e1-864e70594510"
#End Region

#Region "Declarations for Class"
        ''' <summary>
        ''' The list is created up front, so AddVPNProfile works on a fresh object. If the setter
        ''' assigns Nothing, a later add throws.
        ''' </summary>
        Private _ConnectionList As New List(Of VPNProfile)
        Private _LogSettings As New LogSettings
#End Region

#Region "The Functions"
    Public Property ConnectionList As List(Of VPNProfile)
        Get
            Return _ConnectionList
        End Get
        Set(value As List(Of VPNProfile))
            _ConnectionList = value
        End Set
    End Property

    Public Property LogSettings As LogSettings
        Get
            Return _LogSettings
        End Get
        Set(value As LogSettings)
            _LogSettings = value
        End Set
    End Property

    Public Function App_Path() As String
        ' This returns the running AppDomain's base directory and does not depend on any instance
        ' state.
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    Public Sub AddVPNProfile(ByVal theProfile As VPNProfile)
        ' List.Add accepts duplicates and Nothing, so the same profile can appear twice.
        ConnectionList.Add(theProfile)
    End Sub

#End Region

End Class
