' Wraps the System.Net.IPHostEntry that the Dns methods store in the Friend field, and exposes its
' name, aliases and addresses in COM-friendly types. AddressList re-wraps each address as an
' IpAddress.
Imports System.ComponentModel
Imports System.Net
Imports System.Runtime.InteropServices
''' <summary>
''' Provides a container class for Internet host address information.
''' </summary>
<Guid("271CCDF0-32EE-4334-B62F-0B418208ACDD"), ClassInterface(ClassInterfaceType.AutoDual)> _
<DescriptionAttribute("Provides a container class for Internet host address information.")> _
<ProgId("")> _
Public Class IpHostEntry
    ''' <summary>
    ''' Holds Nothing on a bare New IpHostEntry, so every member needs a Dns lookup to have set it
    ''' first.
    ''' </summary>
    Friend systemIpHostEntry As Global.System.Net.IPHostEntry

    Public Overrides Function ToString() As String

        Return systemIpHostEntry.ToString()

    End Function

    ''' <summary>
    ''' ArrayList of ipAddress objects for the host.
    ''' </summary>
    <DescriptionAttribute("ArrayList of ipAddress objects for the host.")> _
    Public ReadOnly Property AddressList() As Object

        Get

            Dim tmpIntg As Integer
            Dim tmpArrList As New Global.System.Collections.ArrayList
            Dim ipAddy As IpAddress

            ' Builds one IpAddress for each address, each sharing the underlying address object.
            ' Two addresses give a two-item list, and none give an empty one.
            For tmpIntg = 0 To systemIpHostEntry.AddressList.Length - 1

                ipAddy = New IpAddress

                ipAddy.systemIPaddress = systemIpHostEntry.AddressList(tmpIntg)

                tmpArrList.Add(ipAddy)

            Next

            ' Each read builds a fresh copy, so changing the returned list leaves the entry
            ' unchanged.
            Return New ArrayList(tmpArrList)

        End Get

    End Property

    ''' <summary>
    ''' String arrray of DNS names for the host.
    ''' </summary>
    <DescriptionAttribute("String arrray of DNS names for the host.")> _
    Public ReadOnly Property Aliases() As Object()

        Get

            Dim tmpIntgr As Integer
            ' With no aliases the upper bound is -1, which gives a zero-length array and a loop
            ' that never runs.
            Dim tmpStrArr(systemIpHostEntry.Aliases.Length - 1) As Object

            For tmpIntgr = 0 To systemIpHostEntry.Aliases.Length - 1

                tmpStrArr(tmpIntgr) = systemIpHostEntry.Aliases(tmpIntgr)

            Next

            Return tmpStrArr

        End Get
    End Property

    ''' <summary>
    ''' DNS Host name of the host.
    ''' </summary>
    <DescriptionAttribute("DNS Host name of the host.")> _
    Public Property HostName() As String
        Get
            Return systemIpHostEntry.HostName
        End Get

        Set(ByVal Value As String)
            ' Writes through to the wrapped entry, so later HostName reads return the new value.
            systemIpHostEntry.HostName = Value
        End Set

    End Property

End Class
