' Wraps Windows Forms cursors for callers that work through this library's types. Cursor holds one
' Windows Forms cursor, set through Attach or the constructor. Cursors builds a new wrapper around
' one of the stock system cursors on every property read. Current and Position read and write the
' application-wide cursor state rather than the wrapped cursor, so they behave the same on any
' instance, even one made with the empty constructor. Values come in through Detach and go out as
' newly built wrappers.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ClassInterface(ClassInterfaceType.AutoDual), ProgId(""), Global.System.Runtime.InteropServices.Guid("DBEC8696-49B5-41df-BA1D-BB4722E08C1A"), Description("Represents the image used to paint the mouse pointer.")> _
Public Class Cursor

    ''' <summary>
    ''' The wrapped cursor. It stays Nothing after the parameterless constructor until Attach is
    ''' called, and Size is the only member that reads it.
    ''' </summary>
    Private m_Cursor As Global.System.Windows.Forms.Cursor

    Sub New()

    End Sub

    ''' <summary>
    ''' Stores the given cursor through Attach without making any new Windows Forms cursor.
    ''' </summary>
    Sub New(ByVal cursor As Global.System.Windows.Forms.Cursor)

        Attach(cursor)

    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal cursor)

        m_Cursor = cursor

    End Function

    <ComVisible(False)> _
    Public Function Detach() As Global.System.Windows.Forms.Cursor

        Return m_Cursor

    End Function

    Public Property Current() As Cursor
        <Description("Gets or sets a cursor object that represents the mouse cursor.")> _
        Get

            ' Builds a new wrapper around the global cursor on every read, so two reads give
            ' different wrapper objects even when the cursor itself has not changed.
            Return New Cursor(Global.System.Windows.Forms.Cursor.Current)

        End Get
        Set(ByVal value As Cursor)

            ' Passes the unwrapped cursor to the global setting. A Nothing value throws
            ' NullReferenceException when Detach is called on it.
            Global.System.Windows.Forms.Cursor.Current = value.Detach

        End Set
    End Property

    Public Property Position() As Point
        <Description("Gets or sets the cursor's position.")> _
        Get

            ' The position is in screen coordinates, as in the Windows Forms property, and is
            ' returned inside a new Point wrapper on each read.
            Return New Point(Global.System.Windows.Forms.Cursor.Position)

        End Get
        Set(ByVal value As Point)

            ' Setting this moves the mouse pointer to the unwrapped point.
            Global.System.Windows.Forms.Cursor.Position = value.Detach

        End Set
    End Property

    Public ReadOnly Property Size() As Size
        <Description("Gets the size of the cursor object.")> _
        Get

            ' Reads the size from the wrapped cursor, so an instance made with the parameterless
            ' constructor throws NullReferenceException here until Attach supplies a cursor.
            Return New Size(m_Cursor.Size)

        End Get
    End Property

End Class

<ClassInterface(ClassInterfaceType.AutoDual), ProgId(""), Global.System.Runtime.InteropServices.Guid("FA263318-AF2C-4f98-A495-CDB473C8A40B"), Description("Provides a collection of Cursor objects for use by a Windows Forms application.")> _
Public Class Cursors

    ''' <summary>
    ''' Every property in this class has the same shape: read one shared Windows Forms stock cursor
    ''' and wrap it in a new Cursor. The result can then go straight to the Current setter, for
    ''' example Current = Cursors.Arrow, without the caller touching Windows Forms types.
    ''' </summary>
    ReadOnly Property AppStarting() As Cursor
        <Description("Gets the cursor that appears when an application starts.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.AppStarting)
        End Get
    End Property

    ReadOnly Property Arrow() As Cursor
        <Description("Gets the arrow cursor.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.Arrow)
        End Get
    End Property

    ReadOnly Property Cross() As Cursor
        <Description("Gets the crosshair cursor.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.Cross)
        End Get
    End Property

    ''' <summary>
    ''' The brackets let the Visual Basic keyword Default serve as a property name. Callers from
    ''' Visual Basic may need the same brackets when naming it.
    ''' </summary>
    ReadOnly Property [Default]() As Cursor
        <Description("Gets the default cursor, which is usually an arrow cursor.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.Default)
        End Get
    End Property

    ReadOnly Property Hand() As Cursor
        <Description("Gets the hand cursor, typically used when hovering over a Web link.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.Hand)
        End Get
    End Property

    ReadOnly Property Help() As Cursor
        <Description("Gets the Help cursor, which is a combination of an arrow and a question mark.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.Help)
        End Get
    End Property

    ReadOnly Property HSplit() As Cursor
        <Description("Gets the cursor that appears when the mouse is positioned over a horizontal splitter bar.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.HSplit)
        End Get
    End Property

    ReadOnly Property IBeam() As Cursor
        <Description("Gets the I-beam cursor, which is used to show where the text cursor appears when the mouse is clicked.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.IBeam)
        End Get
    End Property

    ReadOnly Property No() As Cursor
        <Description("Gets the cursor that indicates that a particular region is invalid for the current operation.")> _
        Get
            ' As with every property here, repeated reads return distinct wrappers, so comparing
            ' two results with Is gives False even though both wrap the stock cursor of the same
            ' name.
            Return New Cursor(Global.System.Windows.Forms.Cursors.No)
        End Get
    End Property

    ReadOnly Property NoMove2D() As Cursor
        <Description("Gets the cursor that appears during wheel operations when the mouse is not moving, but the window can be scrolled in both a horizontal and vertical direction.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.NoMove2D)
        End Get
    End Property

    ReadOnly Property NoMoveHoriz() As Cursor
        <Description("Gets the cursor that appears during wheel operations when the mouse is not moving, but the window can be scrolled in a horizontal direction.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.NoMoveHoriz)
        End Get
    End Property

    ReadOnly Property NoMoveVert() As Cursor
        <Description("Gets the cursor that appears during wheel operations when the mouse is not moving, but the window can be scrolled in a vertical direction.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.NoMoveVert)
        End Get
    End Property

    ReadOnly Property PanEast() As Cursor
        <Description("Gets the cursor that appears during wheel operations when the mouse is moving and the window is scrolling horizontally to the right.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.PanEast)
        End Get
    End Property

    ReadOnly Property PanNE() As Cursor
        <Description("Gets the cursor that appears during wheel operations when the mouse is moving and the window is scrolling horizontally and vertically upward and to the right.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.PanNE)
        End Get
    End Property

    ReadOnly Property PanNorth() As Cursor
        <Description("Gets the cursor that appears during wheel operations when the mouse is moving and the window is scrolling vertically in an upward direction.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.PanNorth)
        End Get
    End Property

    ReadOnly Property PanNW() As Cursor
        <Description("Gets the cursor that appears during wheel operations when the mouse is moving and the window is scrolling horizontally and vertically upward and to the left.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.PanNW)
        End Get
    End Property

    ReadOnly Property PanSE() As Cursor
        <Description("Gets the cursor that appears during wheel operations when the mouse is moving and the window is scrolling horizontally and vertically downward and to the right.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.PanSE)
        End Get
    End Property

    ReadOnly Property PanSouth() As Cursor
        <Description("Gets the cursor that appears during wheel operations when the mouse is moving and the window is scrolling vertically in a downward direction.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.PanSouth)
        End Get
    End Property

    ReadOnly Property PanSW() As Cursor
        <Description("Gets the cursor that appears during wheel operations when the mouse is moving and the window is scrolling horizontally and vertically downward and to the left.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.PanSW)
        End Get
    End Property

    ReadOnly Property PanWest() As Cursor
        <Description("Gets the cursor that appears during wheel operations when the mouse is moving and the window is scrolling horizontally to the left.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.PanWest)
        End Get
    End Property

    ReadOnly Property SizeAll() As Cursor
        <Description("Gets the four-headed sizing cursor, which consists of four joined arrows that point north, south, east, and west.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.SizeAll)
        End Get
    End Property

    ReadOnly Property SizeNESW() As Cursor
        <Description("Gets the two-headed diagonal (northeast/southwest) sizing cursor.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.SizeNESW)
        End Get
    End Property

    ReadOnly Property SizeNS() As Cursor
        <Description("Gets the two-headed vertical (north/south) sizing cursor.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.SizeNS)
        End Get
    End Property

    ReadOnly Property SizeNWSE() As Cursor
        <Description("Gets the two-headed diagonal (northwest/southeast) sizing cursor.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.SizeNWSE)
        End Get
    End Property

    ReadOnly Property SizeWE() As Cursor
        <Description("Gets the two-headed horizontal (west/east) sizing cursor.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.SizeWE)
        End Get
    End Property

    ReadOnly Property UpArrow() As Cursor
        <Description("Gets the up arrow cursor, typically used to identify an insertion point.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.UpArrow)
        End Get
    End Property

    ReadOnly Property VSplit() As Cursor
        <Description("Gets the cursor that appears when the mouse is positioned over a vertical splitter bar.")> _
        Get
            Return New Cursor(Global.System.Windows.Forms.Cursors.VSplit)
        End Get
    End Property

    ReadOnly Property WaitCursor() As Cursor
        <Description("Gets the wait cursor, typically an hourglass shape.")> _
        Get
            ' A typical use is Current = Cursors.WaitCursor before long work and Current =
            ' Cursors.Default afterwards. Both assignments go through the Current setter, which
            ' stores the unwrapped stock cursor globally.
            Return New Cursor(Global.System.Windows.Forms.Cursors.WaitCursor)
        End Get
    End Property

End Class
