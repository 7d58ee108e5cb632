Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports Xunit

' One test a job of the library (shared/jobs.md), then the rules those jobs rest on.
Public Class JobTests

    ''' <summary>
    ''' Holding the list before adding lets the asserts show that AddVPNProfile appends to the very
    ''' list ConnectionList returns, and that adding the same profile twice gives two entries, not
    ''' one.
    ''' </summary>
    <Fact>
    Public Sub AddVPNProfileAppendsToTheLiveListWithNoDuplicateCheck()
        Dim data As New VPNClientData
        Dim live = data.ConnectionList
        Dim profile As New VPNProfile
        data.AddVPNProfile(profile)
        data.AddVPNProfile(profile)
        Assert.Equal(2, live.Count)
        Assert.Same(profile, live(1))

        ' Once ConnectionList is replaced, adds go to the new list only: the replacement gets one
        ' entry while the old list stays at 2.
        Dim replacement As New List(Of VPNProfile)
        data.ConnectionList = replacement
        data.AddVPNProfile(profile)
        Assert.Single(replacement)
        Assert.Equal(2, live.Count)
    End Sub

    ''' <summary>
    ''' Separate nested objects per profile mean changing one profile's password or port cannot
    ''' change another's.
    ''' </summary>
    <Fact>
    Public Sub EachNewProfileHasItsOwnAuthenticationAndTransport()
        Dim first As New VPNProfile, second As New VPNProfile
        Assert.NotNull(first.Authentication)
        Assert.NotNull(first.Transport)
        Assert.NotSame(first.Authentication, second.Authentication)
        Assert.NotSame(first.Transport, second.Transport)
    End Sub

    ''' <summary>
    ''' The second case shows the comparison is case-sensitive; the empty and Nothing pairs are
    ''' equal yet still rejected.
    ''' </summary>
    <Theory>
    <InlineData("secret", "secret", True)>
    <InlineData("secret", "Secret", False)>
    <InlineData("", "", False)>
    <InlineData(Nothing, Nothing, False)>
    Public Sub ConfirmPasswordsIsTrueOnlyForTwoEqualNonEmptyStrings(password As String, confirmPassword As String, expected As Boolean)
        Assert.Equal(expected, New Authentication().ConfirmPasswords(password, confirmPassword))
    End Sub

    ''' <summary>
    ''' Pins the defaults a new profile's transport starts with, so a change to any of them fails
    ''' here.
    ''' </summary>
    <Fact>
    Public Sub TransportStartsWithItsStatedDefaults()
        Dim settings = New VPNProfile().Transport
        Assert.True(settings.EnableTransportTunneling)
        Assert.Equal(Transport.TunnelingType.UDP, settings.IPSecOver)
        Assert.Equal(10000, settings.TCPPort)
        Assert.False(settings.AllowLocalLANAccess)
        Assert.Equal(90, settings.PeerResponseTime)
    End Sub

    ''' <summary>
    ''' The value 7 is no named member and still gives "IPSec/UDP", so any IPSecOver other than TCP
    ''' reads as UDP.
    ''' </summary>
    <Theory>
    <InlineData(Transport.TunnelingType.TCP, "IPSec/TCP")>
    <InlineData(Transport.TunnelingType.UDP, "IPSec/UDP")>
    <InlineData(7, "IPSec/UDP")>
    Public Sub TunnelingTypeNameFollowsIPSecOver(over As Transport.TunnelingType, expected As String)
        Dim settings As New Transport With {.IPSecOver = over}
        Assert.Equal(expected, settings.TunnelingTypeName)
    End Sub

    <Fact>
    Public Sub EachDataHasItsOwnLogSettingsWithTenComponentsAtLow()
        Dim data As New VPNClientData
        ' Two instances must not share one LogSettings, or raising a level on one would raise it
        ' on the other.
        Assert.NotSame(data.LogSettings, New VPNClientData().LogSettings)
        ' Counts only properties typed LogLevel, so ten components are expected and each must
        ' start at Low.
        Dim levels = GetType(LogSettings).GetProperties().Where(Function(p) p.PropertyType Is GetType(LogSettings.LogLevel)).ToList()
        Assert.Equal(10, levels.Count)
        Assert.All(levels, Sub(p) Assert.Equal(LogSettings.LogLevel.Low, p.GetValue(data.LogSettings)))
    End Sub

    <Fact>
    Public Sub AppPathIsTheBaseDirectoryOfTheHostingProcess()
        Dim current = Directory.GetCurrentDirectory()
        ' With the working directory moved to the temp folder, the library file can only be found
        ' if App_Path does not follow the current directory.
        Directory.SetCurrentDirectory(IO.Path.GetTempPath())
        Try
            Dim path = New VPNClientData().App_Path()
            Assert.True(File.Exists(IO.Path.Combine(path, "VPNClientClasses.dll")))
        Finally
            Directory.SetCurrentDirectory(current)
        End Try
    End Sub

    <Fact>
    Public Sub TheWholeGraphSurvivesAStoreAndReadBack()
        Dim data As New VPNClientData
        Dim profile As New VPNProfile With {.ConnectionEntryName = "Office", .Description = "main site", .Host = "vpn.example.org"}
        profile.Authentication.AuthenticationType = Authentication.AuthType.Certificate
        profile.Authentication.Name = "group1"
        profile.Authentication.Password = "secret"
        profile.Authentication.SendCAChain = True
        profile.Transport.IPSecOver = Transport.TunnelingType.TCP
        profile.Transport.TCPPort = 443
        data.AddVPNProfile(profile)
        data.AddVPNProfile(New VPNProfile With {.ConnectionEntryName = "Home"})
        data.LogSettings.IKE = LogSettings.LogLevel.High
        data.LogSettings.Firewall = LogSettings.LogLevel.Disabled

        Dim formatter As New BinaryFormatter
        Dim stored As VPNClientData
        Using stream As New MemoryStream
            formatter.Serialize(stream, data)
            ' The stream sits at its end after Serialize; without rewinding to 0, Deserialize
            ' would have nothing to read.
            stream.Position = 0
            stored = CType(formatter.Deserialize(stream), VPNClientData)
        End Using

        ' Checks order as well as count: Office, added first, must come back at index 0 and Home
        ' at 1.
        Assert.Equal(2, stored.ConnectionList.Count)
        Dim read = stored.ConnectionList(0)
        Assert.Equal("Office", read.ConnectionEntryName)
        Assert.Equal("main site", read.Description)
        Assert.Equal("vpn.example.org", read.Host)
        Assert.Equal(Authentication.AuthType.Certificate, read.Authentication.AuthenticationType)
        Assert.Equal("group1", read.Authentication.Name)
        Assert.Equal("secret", read.Authentication.Password)
        Assert.True(read.Authentication.SendCAChain)
        Assert.Equal("IPSec/TCP", read.Transport.TunnelingTypeName)
        Assert.Equal(443, read.Transport.TCPPort)
        Assert.Equal("Home", stored.ConnectionList(1).ConnectionEntryName)
        Assert.Equal(LogSettings.LogLevel.High, stored.LogSettings.IKE)
        Assert.Equal(LogSettings.LogLevel.Disabled, stored.LogSettings.Firewall)
        ' Daemon was never set, so this shows untouched levels come back at their default Low.
        Assert.Equal(LogSettings.LogLevel.Low, stored.LogSettings.Daemon)
    End Sub

    <Theory>
    <InlineData(GetType(VPNClientData), VPNClientData.ClassId, VPNClientData.InterfaceId)>
    <InlineData(GetType(VPNProfile), VPNProfile.ClassId, VPNProfile.InterfaceId)>
    <InlineData(GetType(Authentication), Authentication.ClassId, Authentication.InterfaceId)>
    <InlineData(GetType(Transport), Transport.ClassId, Transport.InterfaceId)>
    <InlineData(GetType(LogSettings), LogSettings.ClassId, LogSettings.InterfaceId)>
    Public Sub EachClassIsExposedToComUnderItsIds(type As Type, classId As String, interfaceId As String)
        Assert.Equal(classId, type.GetCustomAttribute(Of GuidAttribute)().Value)
        ' Single fails unless exactly one interface is named underscore plus the class name, for
        ' example _Transport for Transport.
        Dim exposed = type.GetInterfaces().Single(Function(i) i.Name = "_" & type.Name)
        Assert.Equal(interfaceId, exposed.GetCustomAttribute(Of GuidAttribute)().Value)
        ' DeclaredOnly leaves out inherited Object methods; get_ and set_ property accessors are
        ' public methods too, so properties must also appear on the interface.
        For Each member In type.GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            Assert.NotNull(exposed.GetMethod(member.Name))
        Next
    End Sub

End Class
