Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Provides data for the BeforeLabelEdit and AfterLabelEdit events.
''' </summary>
<ClassInterface(ClassInterfaceType.AutoDual)> _
<Guid("06860245-E66F-4ef7-A689-8BB1A4FA3E3F")> _
<ProgId("")> _
<DescriptionAttribute("Provides data for the BeforeLabelEdit and AfterLabelEdit events.")> _
Public Class NodeLabelEditEventArgs
    Inherits Kixforms.EventArgs

    ''' <summary>
    ''' The fields start False and Nothing. PostProcess applies Label to the node unless CancelEdit
    ''' is set.
    ''' </summary>
    Private m_CancelEdit As Boolean
    Private m_Label As String
    Private m_Node As TreeNode

    ''' <summary>
    ''' Gets or sets a value indicating whether the edit has been canceled.
    ''' </summary>
    <DescriptionAttribute("Gets or sets a value indicating whether the edit has been canceled.")> _
    Public Property [CancelEdit]() As Boolean

        Get

            Return m_CancelEdit

        End Get

        Set(ByVal Value As Boolean)

            m_CancelEdit = Value

        End Set

    End Property

    ''' <summary>
    ''' Gets the new text to associate with the tree node.
    ''' </summary>
    <DescriptionAttribute("Gets the new text to associate with the tree node.")> _
    Public Property [Label]() As String

        Get

            ' Label is Nothing until a value is assigned.
            Return m_Label

        End Get

        Set(ByVal Value As String)

            m_Label = Value

        End Set
    End Property

    ''' <summary>
    ''' Gets the tree node containing the text to edit.
    ''' </summary>
    <DescriptionAttribute("Gets the tree node containing the text to edit.")> _
    Public Property [Node]() As TreeNode
        Get

            ' Node is Nothing until a value is assigned.
            Return m_Node

        End Get

        Set(ByVal Value As TreeNode)

            m_Node = Value

        End Set
    End Property

    ''' <summary>
    ''' Publishes this object on the sending TreeView, so the script can read and cancel the edit.
    ''' </summary>
    Public Overrides Function PreProcess() As Boolean
        CType(Sender, TreeView).AfterLabelEditEventArgs = Me
        Return True
    End Function

    ''' <summary>
    ''' The native edit was cancelled when this was queued, so the new label goes in here unless
    ''' the script cancelled it. Label is Nothing when the edit left the text unchanged.
    ''' </summary>
    Public Overrides Function PostProcess() As Boolean
        If Not m_CancelEdit AndAlso m_Label IsNot Nothing Then m_Node.Text = m_Label
        Return True
    End Function

End Class
