' Wraps the value-type System.Drawing.Rectangle so scripts can hold and edit one as an object. The
' wrapper keeps its own copy of the structure. The Location and Size getters build new wrappers
' from copies, so a script must assign a changed Location or Size back before it takes effect.
' Detach returns a copy for code that needs the plain structure.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Description("Stores the location and size of a rectangular region."), _
    ClassInterface(ClassInterfaceType.AutoDual), _
    ProgId(""), _
    Guid("BB37E74D-4463-4730-B25F-5F7417ED7A3A")> _
Public Class Rectangle

    Private m_Rectangle As Global.System.Drawing.Rectangle

    ''' <summary>
    ''' Every argument defaults to zero, so New() with no arguments gives an empty rectangle at the
    ''' origin.
    ''' </summary>
    Public Sub New(Optional ByVal x As Integer = 0, Optional ByVal y As Integer = 0, Optional ByVal width As Integer = 0, _
                   Optional ByVal height As Integer = 0)
        MyBase.New()
        Dim rect = New Global.System.Drawing.Rectangle
        rect.X = x
        rect.Y = y
        rect.Width = width
        rect.Height = height
        Me.Attach(rect)
    End Sub

    Public Sub New(ByVal rect As Global.System.Drawing.Rectangle)
        MyBase.New()
        Me.Attach(rect)
    End Sub

    <ComVisible(False)>Public Function Attach(ByVal Rectangle As Object) As Object
        ' Unboxes the argument into the structure; an Object holding anything other than a
        ' Rectangle makes the conversion throw InvalidCastException.
        Me.m_Rectangle = CType(Rectangle, Global.System.Drawing.Rectangle)
    End Function

    <ComVisible(False)>Public Function Detach() As Global.System.Drawing.Rectangle
        Return Me.m_Rectangle
    End Function

    ''' <summary>
    ''' Bottom is Y plus Height, so Y = 5 and Height = 20 give 25.
    ''' </summary>
    <Description("Gets the y-coordinate of the bottom edge of this Rectangle structure.")> _
    Readonly Property Bottom() As Integer
        Get
            Return Me.m_Rectangle.Bottom
        End Get
    End Property

    ''' <summary>
    ''' Uses none of this instance's state and returns a new wrapper at 0,0. For example, a 30 by 40
    ''' size gives X = 0, Y = 0, Right = 30 and Bottom = 40.
    ''' </summary>
    <Description("Creates a Rectangle structure from the specified Size.")> _
    Function FromSize(ByVal Size As Size) As Rectangle
        Return New Rectangle(New Global.System.Drawing.Rectangle(0, 0, Size.Width, Size.Height))
    End Function

    <Description("Gets or sets the height of this Rectangle structure.")> _
    Property Height() As Integer
        Get
            Return Me.m_Rectangle.Height
        End Get
        Set(ByVal value As Integer)
            Me.m_Rectangle.Height = value
        End Set
    End Property

    <Description("Gets or sets the coordinates of the upper-left corner of this Rectangle structure.")> _
    Property Location() As Point
        Get
            ' The new Point wrapper is built from a copy of the location, so changing it leaves
            ' this rectangle unchanged until it is assigned back.
            Return New Point(Me.m_Rectangle.Location)
        End Get
        Set(ByVal value As Point)
            ' Detach is late-bound here and must yield a System.Drawing.Point.
            Me.m_Rectangle.Location = value.Detach
        End Set
    End Property

    <Description("Gets the x-coordinate of the left edge of this Rectangle structure.")> _
    Readonly Property Left() As Integer
        Get
            Return Me.m_Rectangle.Left
        End Get
    End Property

    ''' <summary>
    ''' Right is X plus Width, so X = 10 and Width = 30 give 40.
    ''' </summary>
    <Description("Gets the x-coordinate of the right edge of this Rectangle structure.")> _
    Readonly Property Right() As Integer
        Get
            Return Me.m_Rectangle.Right
        End Get
    End Property

    <Description("Gets or sets the size of this Rectangle.")> _
    Property Size() As Size
        Get
            Return New Size(Me.m_Rectangle.Size)
        End Get
        Set(ByVal value As Size)
            ' The late-bound Detach result is converted to System.Drawing.Size. Changing Size
            ' keeps X and Y, so Right and Bottom move.
            Me.m_Rectangle.Size = CType(value.Detach, Global.System.Drawing.Size)
        End Set
    End Property

    <Description("Gets the y-coordinate of the top edge of this Rectangle structure.")> _
    Readonly Property Top() As Integer
        Get
            Return Me.m_Rectangle.Top
        End Get
    End Property

    <Description("Gets or sets the width of this Rectangle structure.")> _
    Property Width() As Integer
        Get
            Return Me.m_Rectangle.Width
        End Get
        Set(ByVal value As Integer)
            Me.m_Rectangle.Width = value
        End Set
    End Property

    <Description("Gets or sets the x-coordinate of the upper-left corner of this Rectangle structure.")> _
    Property X() As Integer
        Get
            Return Me.m_Rectangle.X
        End Get
        Set(ByVal value As Integer)
            Me.m_Rectangle.X = value
        End Set
    End Property

    <Description("Gets or sets the y-coordinate of the upper-left corner of this Rectangle structure.")> _
    Property Y() As Integer
        Get
            Return Me.m_Rectangle.Y
        End Get
        Set(ByVal value As Integer)
            Me.m_Rectangle.Y = value
        End Set
    End Property

End Class
