Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Net
''' <summary>
''' Provides simple domain name resolution functionality.
''' </summary>
<Guid("1238DBB7-35B6-42a9-8592-693D56BEAB0F"), ClassInterface(ClassInterfaceType.AutoDual)> _
 <ProgId("")> _
<DescriptionAttribute("Provides simple domain name resolution functionality.")> _
Public Class Dns

    ''' <summary>
    ''' Gets DNS host information for an IP address.
    ''' </summary>
    <DescriptionAttribute("Gets DNS host information for an IP address.")> _
    Public Function GetHostByAddress(ByVal IP As String) As IpHostEntry

        ' Each call builds a new wrapper. Every IpHostEntry member reads the System.Net entry
        ' stored in its Friend field.
        Dim tmpHostEntry As New IpHostEntry

        ' Lookup and format errors from System.Net reach the script unchanged, and no entry is
        ' returned.
        tmpHostEntry.systemIpHostEntry = Global.System.Net.Dns.GetHostByAddress(IP)

        Return tmpHostEntry

    End Function

    ''' <summary>
    ''' Gets the DNS information for the specified DNS host name.
    ''' </summary>
    <DescriptionAttribute("Gets the DNS information for the specified DNS host name.")> _
    Public Function GetHostByName(ByVal HostName As String) As IpHostEntry

        Dim tmpHostEntry As New IpHostEntry

        ' Host names that cannot be resolved raise the System.Net exception here.
        tmpHostEntry.systemIpHostEntry = Global.System.Net.Dns.GetHostByName(HostName)

        Return tmpHostEntry

    End Function

    ''' <summary>
    ''' Gets the host name of the local computer.
    ''' </summary>
    <DescriptionAttribute("Gets the host name of the local computer.")> _
    Public Function GetHostName() As String

        Return Global.System.Net.Dns.GetHostName()

    End Function

    ''' <summary>
    ''' Resolves a DNS host name or IP address to an IPHostEntry instance.
    ''' </summary>
    <DescriptionAttribute("Resolves a DNS host name or IP address to an IPHostEntry instance.")> _
    Public Function Resolve(ByVal host As String) As IpHostEntry

        Dim tmpHostEntry As New IpHostEntry

        ' Resolve accepts either a dotted address or a host name, so scripts can pass whatever
        ' text they have.
        tmpHostEntry.systemIpHostEntry = Global.System.Net.Dns.Resolve(host)

        Return tmpHostEntry

    End Function

End Class
