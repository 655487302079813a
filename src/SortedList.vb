' Wraps a System.Collections.SortedList, whose entries stay ordered by key and can be reached by
' key or by position, and lets COM clients enumerate it with For Each. The wrapper is its own
' enumerator: GetEnumerator returns a copy that shares the list but holds its own framework
' enumerator. Current wraps each entry in the library's DictionaryEntry. Add and Remove call
' System.OnExit(Nothing) after changing the list.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Description("Represents a collection of key-and-value pairs that are sorted by the keys and " + _
        "are accessible by key and by index."), _
ClassInterface(ClassInterfaceType.AutoDual), _
ProgId(""), _
Guid("3F2A2E38-D52F-43E0-8B64-579B85CACDA5")> _
Public Class SortedList
    Implements Global.System.Collections.IEnumerable, Global.System.Collections.IEnumerator

#Region "class data"
    Private m_SortedList As Global.System.Collections.SortedList
    Private m_Enumerator As Global.System.Collections.IEnumerator = Nothing
#End Region

    Sub New()
        MyClass.Attach(New Global.System.Collections.SortedList)
    End Sub

    Sub New(ByVal SortedList As Global.System.Collections.SortedList)
        MyClass.Attach(SortedList)
    End Sub

    <ComVisible(False)> _
    Function Attach(ByVal SortedList As Object)
        m_SortedList = SortedList
    End Function

    <ComVisible(False)> _
    Function Detach() As Object
        Return m_SortedList
    End Function

    <Description("Adds an element with the specified key and value to the SortedList.")> _
    Sub Add(ByVal key As Object, ByVal value As Object)
        ' A key that is already present makes the framework list throw ArgumentException, so
        ' OnExit is not reached.
        m_SortedList.Add(key, value)
        System.OnExit(Nothing)
    End Sub

    <Description("Gets the number of elements contained in the SortedList.")> _
    Public ReadOnly Property Count() As Integer
        Get
            Return m_SortedList.Count
        End Get
    End Property

    <Description("Gets the value associated with a specific key in the SortedList.")> _
    Default ReadOnly Property Item(ByVal key As Object) As Object
        Get
            ' A key that is not present yields Nothing rather than an error.
            Return m_SortedList.Item(key)
        End Get
    End Property

    <Description("Gets the value at the specified index of the SortedList.")> _
    Function GetByIndex(ByVal index As Integer) As Object
        ' Positions follow key order, not insertion order. After Add("b", 2) and then Add("a", 1),
        ' GetByIndex(0) returns 1.
        Return m_SortedList.GetByIndex(index)
    End Function

    <Description("Removes the element with the specified key from SortedList.")> _
    Sub Remove(ByVal key As Object)
        ' Removing a key that is not present leaves the list unchanged.
        m_SortedList.Remove(key)
        System.OnExit(Nothing)
    End Sub

    Overridable Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
        ' Each call hands out a copy of this wrapper holding a new enumerator, so enumerations can
        ' run side by side.
        m_Enumerator = m_SortedList.GetEnumerator
        Return MemberwiseClone()
    End Function

    Public ReadOnly Property Current() As Object Implements Global.System.Collections.IEnumerator.Current
        Get
            ' Valid only after MoveNext has returned True on this copy. If the list changes while
            ' a copy is enumerating, the framework enumerator throws.
            Return New DictionaryEntry(CType(m_Enumerator.Current, Global.System.Collections.DictionaryEntry))
        End Get
    End Property

    <ComVisible(False)> _
    Overridable Function MoveNext() As Boolean Implements Global.System.Collections.IEnumerator.MoveNext
        Return m_Enumerator.MoveNext
    End Function

    <ComVisible(False)> _
    Overridable Sub Reset() Implements Global.System.Collections.IEnumerator.Reset
        m_Enumerator.Reset()
    End Sub
End Class
