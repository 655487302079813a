Imports System.ComponentModel
Imports System.Net
Imports System.Runtime.InteropServices
''' <summary>
''' Provides an Internet Protocol (IP) address.
''' </summary>
<Guid("7B786C7A-7CCB-4bee-9F45-1837F5DAE44A"), ClassInterface(ClassInterfaceType.AutoDual)> _
<DescriptionAttribute("Provides an Internet Protocol (IP) address.")> _
<ProgId("")> _
Public Class IpAddress
    ''' <summary>
    ''' Every member reads this field. Parse and IpHostEntry.AddressList fill it, so a bare New
    ''' IpAddress has no address until Parse is used.
    ''' </summary>
    Friend systemIPaddress As Global.System.Net.IPAddress

    ''' <summary>
    ''' Provides an IP address indicating that the server should listen for client activity on all network interfaces.
    ''' </summary>
    <DescriptionAttribute("Provides an IP address indicating that the server should listen for client activity on all network interfaces.")> _
    Public Shadows ReadOnly Property [Any]() As IpAddress
        Get

            ' Each read parses a new instance, so two reads are distinct objects. Compare them
            ' with Equals, not by reference.
            Return Parse("0.0.0.0")

        End Get

    End Property


    ''' <summary>
    ''' Provides an IP address indicating that no network interface should be used.
    ''' </summary>
    <DescriptionAttribute("Provides an IP address indicating that no network interface should be used.")> _
    Public Shadows ReadOnly Property [None]() As IpAddress
        Get

            ' None and BroadCast parse the same text, so Equals reports them equal.
            Return Parse("255.255.255.255")

        End Get

    End Property

    ''' <summary>
    ''' Provides the IP loopback address.
    ''' </summary>
    <DescriptionAttribute("Provides the IP loopback address.")> _
    Public ReadOnly Property [LoopBack]() As IpAddress
        Get

            Return Parse("127.0.0.1")

        End Get

    End Property

    ''' <summary>
    ''' Provides the IP broadcast address.
    ''' </summary>
    <DescriptionAttribute("Provides the IP broadcast address.")> _
    Public ReadOnly Property BroadCast() As IpAddress
        Get

            Return Parse("255.255.255.255")

        End Get

    End Property

    ''' <summary>
    ''' Converts an Internet address to its standard notation.
    ''' </summary>
    <DescriptionAttribute("Converts an Internet address to its standard notation.")> _
    Public Overrides Function ToString() As String

        Return systemIPaddress.ToString()

    End Function


    ''' <summary>
    ''' Parse is an instance member, so a script needs some IpAddress object to call it. The
    ''' receiver is left unchanged and a new wrapper is returned. Text that is not a valid address
    ''' raises FormatException.
    ''' </summary>
    Public Function Parse(ByVal IPstring As String) As IpAddress

        Dim tmpIPaddress As New IpAddress

        tmpIPaddress.systemIPaddress = Global.System.Net.IPAddress.Parse(IPstring)

        Return tmpIPaddress

    End Function


    ''' <summary>
    ''' Another wrapper is unwrapped first, so two wrappers of the same address compare equal. Any
    ''' other object goes to the System.Net Equals as is.
    ''' </summary>
    Public Function Equals(ByVal IPaddressObject As Object) As Boolean

        If TypeOf IPaddressObject Is IpAddress Then
            Return systemIPaddress.Equals(DirectCast(IPaddressObject, IpAddress).systemIPaddress)
        End If

        Return systemIPaddress.Equals(IPaddressObject)

    End Function

End Class
