Imports System.Runtime.InteropServices '' Used for COM
Imports System.ComponentModel '' Used for Description function

''' <summary>
''' Each property of the TextureBrush class is a Brush object that uses an image to fill the interior of a shape.
''' </summary>

<Guid(TextureBrush.ClassId), _
 ClassInterface(ClassInterfaceType.AutoDual), _
 ProgId(""), _
 Description("Each property of the TextureBrush class is a Brush object that uses an image to fill the interior of a shape.")> _
Public Class TextureBrush
    Inherits Brush
    Implements Global.IConnect

#Region "COM GUIDs"
    ' This GUID provides the COM identity for this class.
    ' If you change it, existing clients will no longer
    ' be able to access the class.
    Public Const ClassId As String = "F4BA30AB-D5ED-4d34-B7A3-27276BAA12B2"
#End Region

    Private m_TextureBrush As Global.System.Drawing.TextureBrush

    Sub New(ByVal bitmap As Kixforms.Image)
        ' The brush is built from the image's native object. Passing Nothing raises
        ' NullReferenceException from Detach.
        Attach(New Global.System.Drawing.TextureBrush(bitmap.Detach))
    End Sub

    <ComVisible(False)> _
    Overloads Function Attach(ByVal TextureBrush As Object) As Object Implements Global.IConnect.Attach
        ' The brush is kept here as well as in the base, so Detach returns it typed as a
        ' texture brush.
        m_TextureBrush = TextureBrush
        MyBase.Attach(TextureBrush)
    End Function

    <ComVisible(False)> _
    Overloads Function Detach() As Object Implements Global.IConnect.Detach
        Return m_TextureBrush
    End Function

End Class
