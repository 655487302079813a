' Wraps a framework Component so scripts can dispose it and read a type. Dispose acts on the
' attached component, so Attach must run first.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.AutoDual), _
 ProgID(""), _
 Guid("79D45B35-DF97-45C1-9769-F24D05E31E44"), _
 Description("Provides functionality required by all components.")> _
Public Class Component

    Public Sub New()
    End Sub

	<ComVisible(False)> _
    Public Function Attach(ByVal Component as Object) as Object
    	m_Component = CType(Component, Global.System.ComponentModel.Component)
    End Function

    <ComVisible(False)> _
    Public Function Detach() As Object
    	return m_Component
    End Function


	<Description("Releases the resources used by the Component.")> _
   	Public Sub Dispose()
   		m_Component.Dispose
    End Sub

    Public ReadOnly Property Type() As Type
        <Description("Gets the Type of the current instance.")> _
        Get
            ' MyBase.GetType reports the runtime class of this wrapper, not of the attached
            ' component.
            Return New Type(MyBase.GetType)
        End Get
    End Property

    Private m_Component as Global.System.ComponentModel.Component

End Class
