' Wraps System.Drawing.Font in a COM-visible class so script callers can create fonts and read
' their metrics. It also supplies FontEx, a holder that keeps one arbitrary object behind the
' IConnect interface. Font keeps a single System.Drawing.Font in m_Font, and both constructors
' route through Attach. Each read-only property forwards to that wrapped font. Detach hands the
' same instance back to code that needs the native object, such as a font dialog or a DrawString
' call.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ComVisibleAttribute(False)> _
Public Class FontEx : Implements [Global].IConnect
    ''' <summary>
    ''' Whatever was last passed to Attach; Detach returns it unchanged, or Nothing before any
    ''' Attach.
    ''' </summary>
    Private m_Object As Object

    Function Attach(ByVal value As Object) As Object Implements [Global].IConnect.Attach
        m_Object = value
    End Function

    Function Detach() As Object Implements [Global].IConnect.Detach
        Return m_Object
    End Function

End Class

<DescriptionAttribute("Defines a particular format for text, including font face, size, and style attributes."), _
ProgId(""), _
ClassInterface(ClassInterfaceType.AutoDual), _
Guid("34A31129-6FB5-4d0a-A8A8-790C940CE158")> _
Public Class Font

  Private m_Font As Global.System.Drawing.Font

  Sub New(Optional ByVal name As String = Nothing, Optional ByVal size As Single = Nothing, Optional ByVal style As FontStyle = FontStyle.Regular)
    Attach(New Global.System.Drawing.Font(name, size, style))
  End Sub

  ''' <summary>
  ''' Wraps an existing native font, such as one returned by a dialog, by storing the reference it
  ''' is given.
  ''' </summary>
  Sub New(ByVal font As Global.System.Drawing.Font)
    Attach(font)
  End Sub

  <ComVisibleAttribute(False)>
  Public Function Attach(ByVal font As Object) As Object
    ' CType accepts Nothing, but any object that is not a System.Drawing.Font raises
    ' InvalidCastException here.
    m_Font = CType(font, Global.System.Drawing.Font)
  End Function

  <ComVisibleAttribute(False)>
  Public Function Detach() As Object
    Return m_Font
  End Function

  Public ReadOnly Property Height() As Integer
    <DescriptionAttribute("Gets the height of this Font object.")>
    Get
      ' Height is the native font's line spacing in pixels, not the em-size reported by Size.
      Return m_Font.Height
    End Get
  End Property

  Public ReadOnly Property Name() As String
    <DescriptionAttribute("Gets the face name of this Font object.")>
    Get
      Return m_Font.Name
    End Get
  End Property

  Public ReadOnly Property Size() As Single
    <DescriptionAttribute("Gets the em-size of this Font object in design units.")>
    Get
      Return m_Font.Size
    End Get
  End Property

  Public ReadOnly Property Style() As FontStyle
    <DescriptionAttribute("Gets style information for this Font object.")>
    Get
      Return m_Font.Style
    End Get
  End Property

End Class
