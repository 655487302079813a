Imports System.ComponentModel
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
''' <summary>
''' Provides the underlying stream of data for network access.
''' </summary>
<Guid("BF8FC7B2-CFF8-4e91-8276-26350C09B3C0"), ClassInterface(ClassInterfaceType.AutoDual)> _
<DescriptionAttribute("Provides the underlying stream of data for network access.")> _
<ProgId("")> _
Public Class NetworkStream

    Private pNetworkStream As Global.System.Net.Sockets.NetworkStream

    ''' <summary>
    ''' Only a System.Net NetworkStream is kept. Any other argument leaves pNetworkStream Nothing.
    ''' </summary>
    Sub New(ByVal Socket As Object)


        If TypeOf Socket Is Global.System.Net.Sockets.NetworkStream Then
            pNetworkStream = Socket
        End If
    End Sub

    ''' <summary>
    ''' Gets a value indicating whether the NetworkStream supports reading.
    ''' </summary>
    <DescriptionAttribute("Gets a value indicating whether the NetworkStream supports reading.")> _
    Public ReadOnly Property CanRead() As Boolean

        Get
            Return pNetworkStream.CanRead

        End Get

    End Property

    ''' <summary>
    ''' Gets a value indicating whether the NetworkStream supports writing.
    ''' </summary>
    <DescriptionAttribute("Gets a value indicating whether the NetworkStream supports writing.")> _
    Public ReadOnly Property CanWrite() As Boolean
        Get
            Return pNetworkStream.CanWrite
        End Get

    End Property

    ''' <summary>
    ''' Gets a value indicating whether data is available on the NetworkStream to be read.
    ''' </summary>
    <DescriptionAttribute("Gets a value indicating whether data is available on the NetworkStream to be read.")> _
    Public ReadOnly Property DataAvailable() As Boolean

        Get
            Return pNetworkStream.DataAvailable

        End Get

    End Property

    ''' <summary>
    ''' Closes the NetworkStream.
    ''' </summary>
    <DescriptionAttribute("Closes the NetworkStream.")> _
    Public Sub Close()

        pNetworkStream.Close()

    End Sub

    ''' <summary>
    ''' Reads data from the NetworkStream.
    ''' </summary>
    <DescriptionAttribute("Reads data from the NetworkStream.")> _
    Public Function Read(ByVal offSet As Integer, ByVal Count As Integer) As Object()

        ' The buffer spans offSet + Count bytes so the read fills positions offSet to offSet +
        ' Count - 1. For example, offSet 2 and Count 4 give six bytes.
        Dim byteArr(Count + offSet - 1) As Byte

        ' Read returns the number of bytes actually received. This can be fewer than Count, and it
        ' is 0 once the remote side has closed.
        Dim tmpInt As Integer = pNetworkStream.Read(byteArr, offSet, Count)

        ' The result keeps the offset. With offSet 2 and 3 bytes read, five elements come back,
        ' and elements 0 and 1 are Nothing.
        Dim objectArr((tmpInt + offSet) - 1) As Object

        Dim tmpIntgr As Integer

        For tmpIntgr = offSet To (tmpInt + offSet) - 1

            ' Each byte is boxed into Object so COM scripts receive a variant array.
            objectArr(tmpIntgr) = byteArr(tmpIntgr)

        Next

        Return objectArr

    End Function

    ''' <summary>
    ''' Writes data to the NetworkStream.
    ''' </summary>
    <DescriptionAttribute("Writes data to the NetworkStream.")> _
    Public Sub Write(ByVal WriteArr() As Object, ByVal offSet As Integer, ByVal Count As Integer)

        ' Only Count elements are copied, starting at WriteArr(offSet), so offSet 1 and Count 3
        ' send WriteArr(1) through WriteArr(3). The bytes always start at buffer index 0.
        Dim byteArr(Count - 1) As Byte

        Dim tmpIntgr As Integer

        For tmpIntgr = 0 To Count - 1

            ' Each element is converted to Byte, and values outside 0 to 255 raise
            ' OverflowException.
            byteArr(tmpIntgr) = WriteArr(tmpIntgr + offSet)

        Next

        pNetworkStream.Write(byteArr, 0, Count)

    End Sub


End Class
