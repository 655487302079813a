Imports System.ComponentModel
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
''' <summary>
''' Listens for connections from TCP network clients.
''' </summary>
<Guid("7C8C5C88-EE09-4a66-9D93-E9F50ABCA761"), ClassInterface(ClassInterfaceType.AutoDual)> _
<DescriptionAttribute("Listens for connections from TCP network clients.")> _
<ProgId("")> _
Public Class TCPListener

    Dim pListener As Global.System.Net.Sockets.TcpListener

    ''' <summary>
    ''' The address object must carry a parsed address, because only its wrapped System.Net value is
    ''' passed on.
    ''' </summary>
    Sub New(ByVal pIpAddyObject As IpAddress, ByVal portNo As Integer)

        pListener = New Global.System.Net.Sockets.TcpListener(pIpAddyObject.systemIPaddress, portNo)

    End Sub

    ''' <summary>
    ''' Accepts a pending connection request.
    ''' </summary>
    <DescriptionAttribute("Accepts a pending connection request.")> _
    Public Function AcceptTCPclient() As TCPClient

        Dim client As New TCPClient
        ' AcceptTcpClient blocks until a client connects. Check Pending first to keep a script
        ' responsive.
        client.pTCPclient = pListener.AcceptTcpClient

        Return client
    End Function

    ''' <summary>
    ''' Determines if there are pending connection requests.
    ''' </summary>
    <DescriptionAttribute("Determines if there are pending connection requests.")> _
    Public Function Pending() As Boolean

        ' Pending and AcceptTCPclient need Start to have been called first, or System.Net raises
        ' InvalidOperationException.
        Return pListener.Pending()

    End Function

    ''' <summary>
    ''' Starts listening for incoming connection requests.
    ''' </summary>
    <DescriptionAttribute("Starts listening for incoming connection requests.")> _
    Public Sub Start()

        pListener.Start()
    End Sub

    ''' <summary>
    ''' Closes the listener.
    ''' </summary>
    <DescriptionAttribute("Closes the listener.")> _
    Public Sub [Stop]()

        pListener.Stop()

    End Sub

End Class
