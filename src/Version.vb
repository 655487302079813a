' Wraps a System.Version, forwarding ToString and the four number parts; Attach and Detach move
' the underlying object in and out.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Forms = System.Windows.Forms

<Guid("33649FBF-293F-449C-9A10-07FE0EB04912")> _
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgId("")> _
<Description("Represents the version number for a common language runtime assembly.")> _
Public Class Version

  Dim m_Version As Global.System.Version

  <ComVisible(False)>
  Public Function Attach(Version As Object) As Object
    ' CType throws InvalidCastException for anything that is not a System.Version.
    m_Version = CType(Version, Global.System.Version)
  End Function

  <ComVisible(False)>
  Public Function Detach() As Global.System.Version
    Return m_Version
  End Function

  Public Overrides Function ToString() As String
    Return m_Version.ToString()
  End Function

  ''' <summary>
  ''' Only a System.Version is attached; Nothing or any other type leaves m_Version Nothing without
  ''' an exception, and later members then throw NullReferenceException when they read it.
  ''' </summary>
  Sub New(Optional p1 As Object = Nothing)
    If p1 Is Nothing Then
      Exit Sub
    End If

    ' Exact type test; System.Version is sealed, so no subclass can be missed.
    If p1.GetType Is GetType(Global.System.Version) Then
      Attach(p1)
      Exit Sub
    End If
  End Sub

  ''' <summary>
  ''' Build and Revision are -1 when undefined: New System.Version(1, 2) gives Build -1, Revision -1
  ''' and ToString "1.2".
  ''' </summary>
  Public ReadOnly Property Build As Int32
    <Description("Gets the value of the build component of the version number for this instance.")>
    Get
      Return m_Version.Build
    End Get
  End Property

  Public ReadOnly Property Major As Int32
    <Description("Gets the value of the major component of the version number for this instance.")>
    Get
      Return m_Version.Major
    End Get
  End Property

  Public ReadOnly Property Minor As Int32
    <Description("Gets the value of the minor component of the version number for this instance.")>
    Get
      Return m_Version.Minor
    End Get
  End Property

  Public ReadOnly Property Revision As Int32
    <Description("Gets the value of the revision component of the version number for this instance.")>
    Get
      Return m_Version.Revision
    End Get
  End Property


End Class
