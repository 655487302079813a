Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Shared base for FileStream and MemoryStream. Attach keeps the framework stream, and Detach hands
''' it back to code that needs the System.IO stream itself, such as Image.FromStream.
''' </summary>
<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("5C0A7E2B-3F41-4D6A-8E1B-92B4C6D7E803"), Description("Provides a generic view of a sequence of bytes.")> Public MustInherit Class Stream
  Implements [Global].IConnect

  ''' <summary>
  ''' Protected so derived streams work on the same framework stream. It stays Nothing until Attach
  ''' runs.
  ''' </summary>
  Protected m_Stream As Global.System.IO.Stream

  <ComVisible(False)> Public Function Attach(ByVal Stream As Object) As Object Implements [Global].IConnect.Attach
    ' CType throws InvalidCastException for anything that is not a System.IO.Stream, while Nothing
    ' passes through and clears the field.
    m_Stream = CType(Stream, Global.System.IO.Stream)
    Return Nothing
  End Function

  <ComVisible(False)> Public Function Detach() As Object Implements [Global].IConnect.Detach
    Return m_Stream
  End Function

  ''' <summary>
  ''' Each stream operation is left to the derived class. Lengths, offsets and positions are Integer
  ''' here, so values above Integer.MaxValue cannot be passed or returned.
  ''' </summary>
  Public MustOverride Sub Close()
  Public MustOverride Sub Flush()
  Public MustOverride Function ReadByte() As Integer
  Public MustOverride Sub WriteByte(ByVal value As Byte)
  Public MustOverride Function Seek(ByVal offset As Integer, ByVal origin As SeekOrigin) As Integer
  Public MustOverride Sub SetLength(ByVal value As Integer)
  Public MustOverride Sub Write(ByVal buffer() As Object, ByVal offset As Integer, ByVal count As Integer)
  Public MustOverride ReadOnly Property CanRead() As Boolean
  Public MustOverride ReadOnly Property CanSeek() As Boolean
  Public MustOverride ReadOnly Property CanWrite() As Boolean
  Public MustOverride ReadOnly Property Length() As Integer
  Public MustOverride Property Position() As Integer

End Class
