' Wraps a UserControlEx, linking both ways on Attach, and adds a Value slot kept only in this
' wrapper. Writes to Text or Value invalidate the native control so it repaints, then call
' System.OnExit(Nothing).
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Forms = System.Windows.Forms

<Guid("20965B7B-9239-4c37-8783-C6E681786E59")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgId("")> _
<Description("Provides an empty control that can be used to create other controls.")> _
Public Class UserControl : Inherits ContainerControl    

  Private m_UserControl As UserControlEx
  Private m_Value As Object

  Sub New()
    Attach(New UserControlEx())
  End Sub
  
  <ComVisible(False)>
  Public Function Attach(UserControl As Object) As Object
    ' CType throws InvalidCastException unless the argument is a UserControlEx; Value is cleared
    ' on every attach, so re-attaching loses it.
    m_UserControl = CType(UserControl, UserControlEx)
    m_UserControl.Attach(Me)
    m_Value = Nothing
    MyBase.Attach(m_UserControl)
  End Function

  <ComVisible(False)>
  Public Function Detach() As Object
    Return m_UserControl
  End Function
 
  Public Overrides Property Text As String
    <Description("A user-defined value.")>
    Get 
      Return m_UserControl.Text
    End Get
    Set(value As String)
      m_UserControl.Text = value
      m_UserControl.Invalidate()
      System.OnExit(Nothing)
    End Set
  End Property

  Public Property Value As Object
    <Description("A user-defined value.")>
    Get 
      Return m_Value
    End Get
    Set(value As Object)
      ' Value lives only in this wrapper, so the native control gets nothing but the repaint
      ' request.
      m_Value = value
      m_UserControl.Invalidate()
      System.OnExit(Nothing)
    End Set
  End Property

End Class
