' Pairs a COM-visible Splitter wrapper with a SplitterEx, a framework splitter that remembers its
' wrapper. Attach links them both ways: the base Control gets the framework control, the wrapper
' keeps a typed reference, and the SplitterEx stores the wrapper so its Detach can return it. The
' three properties forward straight to the framework splitter.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ProgId(""), _
Guid("FCA9A937-DDDC-44f6-9A01-CE40780A936B"), _
ClassInterface(ClassInterfaceType.AutoDual), _
Description("Represents a splitter control that allows the user to resize docked controls.")> _
Public Class Splitter
    Inherits Control

#Region "class data"
    Private m_Splitter As SplitterEx
#End Region

    ''' <summary>
    ''' Creates and attaches a fresh SplitterEx, so the properties can be used at once.
    ''' </summary>
    Sub New()
        MyBase.New(Nothing)
        MyClass.Attach(New SplitterEx)
    End Sub

    <ComVisible(False)> _
    Overloads Function Attach(ByVal Splitter As Object) As Object
        MyBase.Attach(Splitter)
        ' Splitter must be a SplitterEx. The implicit conversion throws InvalidCastException for
        ' any other type.
        m_Splitter = Splitter
        ' The back-reference lets code that holds only the framework control reach this wrapper
        ' through IConnect.Detach.
        m_Splitter.Attach(Me)
    End Function

    <ComVisible(False)> _
    Overloads Function Detach() As Object
        ' Returns the SplitterEx itself, the same object the base Control was attached to.
        Return m_Splitter
    End Function

    <Description("Gets or sets the minimum distance that must remain between the splitter " + _
            "control and the edge of the opposite side of the container (or the closest " + _
            "control docked to that side).")> _
    Property MinExtra() As Integer
        Get
            Return m_Splitter.MinExtra
        End Get
        Set(ByVal Value As Integer)
            m_Splitter.MinExtra = Value
        End Set
    End Property

    <Description("Gets or sets the minimum distance that must remain between the splitter " + _
            "control and the container edge that the control is docked to.")> _
    Property MinSize() As Integer
        Get
            Return m_Splitter.MinSize
        End Get
        Set(ByVal Value As Integer)
            m_Splitter.MinSize = Value
        End Set
    End Property

    <Description("Gets or sets the distance between the splitter " + _
            "control and the container edge that the control is docked to.")> _
    Property SplitPosition() As Integer
        Get
            Return m_Splitter.SplitPosition
        End Get
        Set(ByVal Value As Integer)
            m_Splitter.SplitPosition = Value
        End Set
    End Property

End Class

<ComVisible(False)> _
Public Class SplitterEx
    Inherits Global.System.Windows.Forms.Splitter
    Implements IConnect

    ''' <summary>
    ''' Holds whatever Attach was given. Splitter passes itself here, so Detach yields the wrapper.
    ''' </summary>
    Private m_Object As Object

    Function Attach(ByVal value As Object) As Object Implements IConnect.Attach
        m_Object = value
    End Function

    Function Detach() As Object Implements IConnect.Detach
        Return (m_Object)
    End Function
    
End Class
