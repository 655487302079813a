' Wraps a System.Type, built either from a type name or directly from a Type object; each member
' forwards to the wrapped type, and methods taking another wrapper unwrap it with Detach first.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports mscorlib = System

<Guid("6E630EED-EB16-4927-BD4E-53A700A09767")>
<ClassInterface(ClassInterfaceType.AutoDual)>
<ProgId("")>
<Description("Represents type declarations: class types, interface types, array types, value types, and enumeration types.")>
Public Class Type

  Private m_Type As mscorlib.Type

  ''' <summary>
  ''' Type.GetType searches this assembly and mscorlib unless the name is assembly-qualified, and
  ''' returns Nothing when nothing matches; m_Type then stays Nothing, as it does when no name is
  ''' given.
  ''' </summary>
  Public Sub New(Optional typeName As String = Nothing)
    If Not typeName Is Nothing Then
      m_Type = mscorlib.Type.GetType(typeName)
    End If
  End Sub

  Public Sub New(type As mscorlib.Type)
    m_Type = type
  End Sub


  <ComVisible(False)>
  Public Function Detach() As mscorlib.Type
    Return m_Type
  End Function


  Public ReadOnly Property IsClass() As Boolean
    <Description("")>
    Get
      Return m_Type.IsClass
    End Get
  End Property

  <Description("")>
  Public Function IsInstanceOfType(type As Type) As Boolean
    Return m_Type.IsInstanceOfType(type.Detach())
  End Function

  <Description("")>
  Public Function IsSubclassOf(type As Type) As Boolean
    Return m_Type.IsSubclassOf(type.Detach())
  End Function

  ''' <summary>
  ''' For System.String, Name gives String while ToString gives System.String.
  ''' </summary>
  Public ReadOnly Property Name() As String
    <Description("Gets the name of this member.")>
    Get
      Return m_Type.Name
    End Get
  End Property


  <Description("Returns a String representing the name of the current Type.")>
  Public Overrides Function ToString() As String
    Return m_Type.ToString()
  End Function


End Class
