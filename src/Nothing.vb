' An empty COM-visible class with only a public parameterless constructor and no members.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <exclude/>
<ClassInterface(ClassInterfaceType.AutoDual)> _
<Guid("D2731F80-40B4-4377-AA57-12E35891C4C3")> _
<ProgId("")> _
<DescriptionAttribute("")> _
Public Class [Nothing]
    Public Sub New()
    End Sub
End Class
