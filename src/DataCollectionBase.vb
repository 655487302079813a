' Exposes a System.Data internal collection through ICollection, forwarding Count and
' IsSynchronized to whatever collection Attach was given.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Global.System.Runtime.InteropServices.Guid("57F7920C-775D-4A9E-862B-EBF8874AA4DD"), Description("Provides the base functionality for creating collections.")> _
Public Class DataCollectionBase
    Implements ICollection

    ''' <summary>
    ''' Set only by Attach, so Count and IsSynchronized throw NullReferenceException until Attach
    ''' has run.
    ''' </summary>
    Dim m_DataCollectionBase As Global.System.Data.InternalDataCollectionBase

    Sub New()

    End Sub

    <ComVisible(False)> _
    Public Sub Attach(ByVal DataCollectionBase)

        m_DataCollectionBase = DataCollectionBase

    End Sub

    <ComVisible(False)> _
    Public Overridable Sub CopyTo(ByVal array As Global.System.Array, ByVal index As Integer) Implements ICollection.CopyTo

    End Sub

    Public Overridable ReadOnly Property Count() As Integer Implements ICollection.Count
        <Description("Gets the total number of elements in a collection.")> _
        Get

            ' Forwards to the attached collection on every read, so the count includes items added
            ' there after Attach.
            Return m_DataCollectionBase.Count

        End Get
    End Property

    Public Overridable ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
        Get

            Return m_DataCollectionBase.IsSynchronized

        End Get
    End Property

    Public Overridable ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
        Get

        End Get
    End Property

    <ComVisible(False)> _
    Public Overridable Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator

    End Function

End Class
