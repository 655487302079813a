' Wraps a Windows Forms control collection so its children are handed out as this library's
' Control objects. Calls that change the collection pass each wrapper's Detach result down to
' Windows Forms, and each of these calls ends with OnExit. Reads turn each child back into a
' wrapper, with MdiClient children handled differently from the rest. ControlEventArgs carries a
' form and a control. Its two derived classes register themselves on that form when PreProcess
' runs, so m_Form must be set first.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Global.System.Runtime.InteropServices.Guid("A9C1EA6A-5B74-4e6a-81F2-FAB41793D6AD"), Description("Represents a collection of Control objects.")> _
Public Class ControlCollection
    Inherits CollectionBase

    ''' <summary>
    ''' The wrapped Windows Forms collection. Every member below reads or changes it, so Attach must
    ''' run first; otherwise they throw NullReferenceException.
    ''' </summary>
    Private m_ControlCollection As Global.System.Windows.Forms.Control.ControlCollection

    Sub New()

    End Sub

    Sub New(ByVal ControlCollection As Global.System.Windows.Forms.Control.ControlCollection)

        Attach(ControlCollection)

    End Sub

    <ComVisible(False)> _
    Public Function Attach(ByVal ControlCollection)

        m_ControlCollection = ControlCollection

        MyBase.Attach(m_ControlCollection)

    End Function

    <ComVisible(False)> _
    Public Function Detach()

        Return m_ControlCollection

    End Function

    Public Property Item(ByVal index As Integer) As Control
        <Description("Gets the Control at the specified indexed location in the collection.")> _
        Get

            Dim l_Control As Object
            Dim l_IConnect As IConnect

            l_Control = m_ControlCollection.Item(index)

            ' MdiClient children get a fresh wrapper on each read. Every other child is cast to
            ' IConnect and the object its Detach returns is handed back, so such children must
            ' implement IConnect or the cast throws InvalidCastException.
            If l_Control.GetType Is GetType(Global.System.Windows.Forms.MdiClient) Then

                Dim l_KixControl As New Control(Nothing)

                l_KixControl.Attach(l_Control)

                Return l_KixControl

            Else

                l_IConnect = l_Control

                Return l_IConnect.Detach

            End If

        End Get
        Set(ByVal value As Control)

        End Set
    End Property

    <Description("Adds the specified control to the control collection.")> _
    Public Overloads Function Add(ByVal control As Control) As Control

        ' Windows Forms stores the wrapper's Detach result, while OnExit receives the wrapper
        ' itself.
        m_ControlCollection.Add(control.Detach)

        Return OnExit(control)

    End Function

    <Description("Determines whether the specified control is a member of the collection.")> _
    Public Overloads Function Contains(ByVal control As Control) As Boolean

        Return m_ControlCollection.Contains(control.Detach)

    End Function

    <Description("Removes the specified control from the control collection.")> _
    Public Overloads Sub Remove(ByVal control As Control)

        m_ControlCollection.Remove(control.Detach)

        OnExit(Nothing)

    End Sub

    <Description("Removes the specified control from the control collection.")> _
    Public Overrides Sub RemoveAt(ByVal index As Integer)

        ' The index goes straight to Windows Forms, so it must lie between 0 and Count minus 1.
        m_ControlCollection.RemoveAt(index)

        OnExit(Nothing)

    End Sub

    <Description("Sets the index of the specified child control in the collection to the specified index value.")> _
    Public Overloads Sub SetChildIndex(ByVal child As Control, ByVal index As Integer)

        m_ControlCollection.SetChildIndex(child.Detach, index)

        OnExit(Nothing)

    End Sub

    <ComVisible(False)> _
    Public Overrides ReadOnly Property Current() As Object
        Get

            Dim l_Current As Object
            Dim l_IConnect As IConnect

            l_Current = m_Enumerator.Current

            ' Same split as Item, except that the MdiClient wrapper is built by passing the object
            ' to the Control constructor instead of attaching it afterwards.
            If l_Current.GetType Is GetType(Global.System.Windows.Forms.MdiClient) Then

                Return New Control(l_Current)

            Else

                l_IConnect = l_Current

                Return l_IConnect.Detach

            End If

        End Get
    End Property

End Class

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Global.System.Runtime.InteropServices.Guid("EB284156-13CD-426a-81D4-A9EA847E5625"), Description("Provides data for the ControlAdded and ControlRemoved events.")> _
Public Class ControlEventArgs
    Inherits EventArgs

    Friend m_Form As Control = Nothing
    Friend m_Control As Control = Nothing

    Sub New()

        m_Control = Nothing
        m_Form = Nothing

    End Sub

    Public Property Control() As Control

        <Description("Gets the control object used by this event.")> _
        Get
            Return m_Control
        End Get

        Set(ByVal Value As Control)
            m_Control = Value
        End Set

    End Property

    <ComVisible(False)> _
    Public Property Form() As Control

        Get
            Return m_Form
        End Get

        Set(ByVal Value As Control)
            m_Form = Value
        End Set

    End Property

End Class

<ComVisible(False)> _
Public Class ControlAddedEventArgs
    Inherits ControlEventArgs

    Sub New()

    End Sub

    Public Overrides Function PreProcess() As Boolean

        ' Hands this instance to the form wrapper in m_Form. With no Return statement the Boolean
        ' result is False, and m_Form must be set beforehand or this throws
        ' NullReferenceException.
        m_Form.ControlAddedEventArgs = Me

    End Function

End Class

<ComVisible(False)> _
Public Class ControlRemovedEventArgs
    Inherits ControlEventArgs

    Sub New()

    End Sub

    Public Overrides Function PreProcess() As Boolean

        ' Mirrors the added case, storing this instance as the form's ControlRemovedEventArgs,
        ' with the same False result and the same need for m_Form.
        m_Form.ControlRemovedEventArgs = Me

    End Function

End Class
