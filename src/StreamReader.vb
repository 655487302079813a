Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Reads text from a file opened by File.OpenText or from a process's standard output.
''' </summary>
<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("8D2F6B14-7A9C-4E35-B0D8-1F6E3C5A9B27"), Description("Implements a TextReader that reads characters from a byte stream in a particular encoding.")> Public Class StreamReader

  Private m_StreamReader As Global.System.IO.StreamReader

  Public Sub New(ByVal StreamReader As Global.System.IO.StreamReader)
    m_StreamReader = StreamReader
  End Sub

  <Description("Closes the StreamReader and the underlying stream.")> Public Sub Close()
    m_StreamReader.Close()
  End Sub

  Public ReadOnly Property EndOfStream() As Boolean
    <Description("Gets a value that indicates whether the current stream position is at the end of the stream.")> Get
      Return m_StreamReader.EndOfStream
    End Get
  End Property

  ''' <summary>
  ''' Gives Nothing once the end of the stream is reached.
  ''' </summary>
  <Description("Reads a line of characters from the current stream and returns the data as a string.")> Public Function ReadLine() As String
    Return m_StreamReader.ReadLine()
  End Function

  <Description("Reads the stream from the current position to the end of the stream.")> Public Function ReadToEnd() As String
    Return m_StreamReader.ReadToEnd()
  End Function

End Class
