' Holds a System.Drawing.Size by value and exposes its width and height to COM clients, with
' Detach handing the framework structure back to code that needs it. SizeConverter gives it a text
' form such as "10, 20".
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Serializable(), _
ClassInterface(ClassInterfaceType.AutoDual), _
Description("Represents the size of a rectangular region with an ordered pair of width and height."), _
ProgId(""), _
TypeConverter(GetType(SizeConverter)), _
Guid("26978CC3-70B3-4a21-86CB-DE6F755955B5")> _
Public Class Size

''' <summary>
''' A structure, so Attach and Detach each copy it, and the Height and Width setters change only
''' this wrapper's copy.
''' </summary>
Dim m_Size As Global.System.Drawing.Size

Sub New(ByVal width As Integer, ByVal height As Integer)
    MyClass.Attach(New Global.System.Drawing.Size(width, height))
End Sub

Sub New(ByVal size As Global.System.Drawing.Size)
    MyClass.Attach(size)
End Sub

<ComVisible(False)> _
Function Attach(ByVal Size As Object)
    m_Size = Size
End Function

<ComVisible(False)> _
Function Detach() As Object
    Return m_Size
End Function

<Description("Gets or sets the vertical component of this Size.")> _
Property Height() As Integer
    Get
        Return m_Size.Height
    End Get
    Set(ByVal Value As Integer)
        m_Size.Height = Value
    End Set
End Property

<Description("Gets or sets the horizontal component of this Size.")> _
Property Width() As Integer
    Get
        Return m_Size.Width
    End Get
    Set(ByVal Value As Integer)
        m_Size.Width = Value
    End Set
End Property

End Class
