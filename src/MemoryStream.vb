' Adapts a framework in-memory stream to the program's Stream base class, so COM callers can read,
' write, seek and resize it using Integer positions. The framework stream is kept in
' m_MemoryStream and also handed to the base class through Attach. Lengths and positions are
' narrowed from Long with CInt, which throws OverflowException beyond Integer.MaxValue. Byte data
' arrives as Object arrays and is converted element by element.
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual), ProgId(""), Guid("36158316-4F16-4e83-ACE6-CC2B18D68774"), Description("Creates a stream whose backing store is memory.")> _
Public Class MemoryStream
  Inherits Stream


  Private m_MemoryStream As Global.System.IO.MemoryStream


  Public Sub New()
    MyBase.New()
    ' Starts with an empty framework stream that grows as it is written.
    Attach(New Global.System.IO.MemoryStream)
  End Sub

  Public Sub New(ByVal MemoryStream As Global.System.IO.MemoryStream)
    MyBase.New()
    Attach(MemoryStream)
  End Sub

  <ComVisible(False)> Public Function Attach(ByVal MemoryStream As Object) As Object
    m_MemoryStream = CType(MemoryStream, Global.System.IO.MemoryStream)
    MyBase.Attach(m_MemoryStream)
  End Function

  <ComVisible(False)> Public Function Detach() As Object
    Return m_MemoryStream
  End Function

  Public Overrides ReadOnly Property CanRead() As Boolean
    <Description("Gets a value indicating whether the current stream supports reading.")> Get
      Return m_MemoryStream.CanRead
    End Get
  End Property

  Public Overrides ReadOnly Property CanSeek() As Boolean
    <Description("Gets a value indicating whether the current stream supports seeking.")> Get
      Return m_MemoryStream.CanSeek
    End Get
  End Property

  Public Overrides ReadOnly Property CanWrite() As Boolean
    <Description("")> Get
      Return m_MemoryStream.CanWrite
    End Get
  End Property

  Public Overridable Property Capacity() As Integer
    <Description("Gets or sets the number of bytes allocated for this stream.")> Get
      Return m_MemoryStream.Capacity
    End Get
    Set(ByVal Value As Integer)
      m_MemoryStream.Capacity = Value
    End Set
  End Property

  Public Overrides ReadOnly Property Length() As Integer
    <Description("Gets the length of the stream in bytes.")> Get
      ' CInt throws OverflowException when the length exceeds Integer.MaxValue.
      Return CInt(m_MemoryStream.Length)
    End Get
  End Property

  Public Overrides Property Position() As Integer
    <Description("Gets or sets the current position within the stream.")> Get
      Return CInt(m_MemoryStream.Position)
    End Get
    Set(ByVal Value As Integer)
      ' The framework stream allows a position past the end but throws on a negative one.
      m_MemoryStream.Position = Value
    End Set
  End Property

  <Description("Closes the stream for reading and writing.")> Public Overrides Sub Close()
    m_MemoryStream.Close()
  End Sub

  <Description("When overridden in a derived class, clears all buffers for this stream and causes any buffered data to be written to the underlying device.")> Public Overrides Sub Flush()
    m_MemoryStream.Flush()
  End Sub

  ''' <summary>
  ''' Each Object element is converted with CType to Byte, so 300 throws OverflowException and a
  ''' non-numeric value throws InvalidCastException. An empty array gives an empty stream. The
  ''' result is a new wrapper over a fixed-size framework stream built from the array, and this
  ''' instance is left untouched.
  ''' </summary>
  Public Function FromByteArray(ByVal array() As Object) As MemoryStream
    Dim bytearray(UBound(array)) As Byte
    Dim index As Integer
    For index = 0 To UBound(array)
      bytearray(index) = CType(array(index), Byte)
    Next
    Return New MemoryStream(New Global.System.IO.MemoryStream(bytearray))

  End Function

  <Description("Reads a byte from the current stream.")> Public Overrides Function ReadByte() As Integer
    ' Returns -1 at end of stream; otherwise the byte as a value from 0 to 255.
    Return m_MemoryStream.ReadByte
  End Function

  <Description("Sets the position within the current stream to the specified value.")> Public Overrides Function Seek(ByVal offset As Integer, ByVal origin As SeekOrigin) As Integer
    Return CInt(m_MemoryStream.Seek(offset, origin))
  End Function

  <Description("Sets the length of the current stream to the specified value.")> Public Overrides Sub SetLength(ByVal value As Integer)
    m_Stream.SetLength(value)
  End Sub

  <Description("Writes a block of bytes to the current stream using data read from buffer.")> Public Overrides Sub Write(ByVal buffer() As Object, ByVal offset As Integer, ByVal count As Integer)
    Dim ctr As Integer
    ' Copies count elements, starting at buffer(offset), into a zero-based byte array: offset 2
    ' with count 3 takes buffer(2) to buffer(4). A range past the buffer's end throws
    ' IndexOutOfRangeException.
    Dim bytearray(count - 1) As Byte
    For ctr = 0 To count - 1
      bytearray(ctr) = CType(buffer(ctr + offset), Byte)
    Next
    m_Stream.Write(bytearray, 0, count)
  End Sub

  <Description("Writes a byte to the current stream at the current position.")> Public Overrides Sub WriteByte(ByVal value As Byte)
    m_MemoryStream.WriteByte(value)
  End Sub

End Class
