Imports System.ComponentModel
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
''' <summary>
''' Provides the underlying stream of data for network access.
''' </summary>
<Guid("53F1B9E3-A754-44d0-B1DC-9F40EA87269A"), ClassInterface(ClassInterfaceType.AutoDual)> _
<DescriptionAttribute("Provides the underlying stream of data for network access.")> _
<ProgId("")> _
Public Class TCPClient
    Friend pTCPclient As Global.System.Net.Sockets.TcpClient


    Sub New(Optional ByVal HostName As String = Nothing, Optional ByVal port As Integer = 0)
        ' Integer And True keeps the port value, so any nonzero port passes. A Nothing host fails
        ' TypeOf, so both arguments are needed to connect during construction.
        If port And TypeOf HostName Is String Then

            pTCPclient = New Global.System.Net.Sockets.TcpClient(HostName, port)

        Else

            ' Without both a host and a port, the client is made unconnected, for Connect.
            pTCPclient = New Global.System.Net.Sockets.TcpClient
        End If

    End Sub

    ''' <summary>
    ''' Closes the TCP connection and releases all resources associated with the TcpClient.
    ''' </summary>
    <DescriptionAttribute("Closes the TCP connection and releases all resources associated with the TcpClient.")> _
    Public Sub Close()

        pTCPclient.Close()

    End Sub

    ''' <summary>
    ''' Connects the client to the specified port on the specified remote TCP host using the specified IP address or HostName.
    ''' </summary>
    <DescriptionAttribute("Connects the client to the specified port on the specified remote TCP host using the specified IP address or HostName.")> _
    Public Sub Connect(ByVal HostNameOrIpAddress As Object, ByVal portNo As Integer)

        If TypeOf HostNameOrIpAddress Is IpAddress Then

            ' The parameter is Object so scripts can pass either kind, and the cast reaches the
            ' Friend field. Any other argument type makes no connection.
            pTCPclient.Connect(DirectCast(HostNameOrIpAddress, IpAddress).systemIPaddress, portNo)

        ElseIf TypeOf HostNameOrIpAddress Is String Then

            pTCPclient.Connect(HostNameOrIpAddress, portNo)

        End If

    End Sub

    ''' <summary>
    ''' Returns the NetworkStream used to send and receive data.
    ''' </summary>
    <DescriptionAttribute("Returns the NetworkStream used to send and receive data.")> _
    Public Function GetStream() As Object

        ' Each call makes a new wrapper, but all of them share the client's single underlying
        ' stream.
        Return New NetworkStream(pTCPclient.GetStream)

    End Function

End Class
