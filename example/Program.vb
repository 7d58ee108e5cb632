Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports VPNClientClasses

' A caller's part: builds the settings from the command line, stores them, reads them back.
' Arguments, five a profile: entry-name host UDP|TCP password confirm-password
Module Program

    ''' <summary>
    ''' Returns 2 on a bad argument count and 0 after the round trip; a bad transport name or a file
    ''' error throws instead.
    ''' </summary>
    Function Main(args As String()) As Integer
        ' Each profile takes five arguments, so 10 arguments make two profiles, while 0 or 7
        ' arguments stop here with the usage text.
        If args.Length = 0 OrElse args.Length Mod 5 <> 0 Then
            Console.Error.WriteLine("usage: Example (entry-name host UDP|TCP password confirm-password)...")
            Return 2
        End If

        Dim data As New VPNClientData
        For i = 0 To args.Length - 1 Step 5
            Dim profile As New VPNProfile With {.ConnectionEntryName = args(i), .Host = args(i + 1)}
            ' Case is ignored, so "tcp" and "TCP" both give TCP; a name that is not a
            ' TunnelingType member throws.
            profile.Transport.IPSecOver = [Enum].Parse(GetType(Transport.TunnelingType), args(i + 2), True)
            ' A password is stored only when ConfirmPasswords accepts the pair; otherwise the
            ' profile is still added, just without one.
            If profile.Authentication.ConfirmPasswords(args(i + 3), args(i + 4)) Then
                profile.Authentication.Password = args(i + 3)
            Else
                Console.WriteLine($"{profile.ConnectionEntryName}: the passwords are empty or differ; no password stored")
            End If
            data.AddVPNProfile(profile)
        Next
        data.LogSettings.IKE = LogSettings.LogLevel.High

        ' The file lands in the directory App_Path returns, and File.Create replaces any earlier
        ' copy there.
        Dim file = Path.Combine(data.App_Path(), "VPNClientData.bin")
        Dim formatter As New BinaryFormatter
        Using stream = IO.File.Create(file)
            formatter.Serialize(stream, data)
        End Using
        Dim stored As VPNClientData
        Using stream = IO.File.OpenRead(file)
            stored = formatter.Deserialize(stream)
        End Using

        Console.WriteLine($"Read back from {file}:")
        For Each profile In stored.ConnectionList
            Console.WriteLine($"{profile.ConnectionEntryName}  {profile.Host}  {profile.Transport.TunnelingTypeName}  {profile.Authentication.AuthenticationType}  password stored: {profile.Authentication.Password IsNot Nothing}")
        Next
        ' Every public property of LogSettings is printed through reflection, so a component added
        ' there shows up without changing this loop.
        For Each level In GetType(LogSettings).GetProperties()
            Console.WriteLine($"log {level.Name}: {level.GetValue(stored.LogSettings)}")
        Next
        Return 0
    End Function

End Module
