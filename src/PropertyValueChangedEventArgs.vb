' Carries the pre-edit value of a grid item for scripts. PropertyGrid keeps a single instance and
' overwrites OldValue on each change, so the value stays until the next edit.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Description("Provides data for the PropertyValueChanged event of a PropertyGrid."), _
    ClassInterface(ClassInterfaceType.AutoDual), _
    ProgId(""), _
    Guid("43E18305-A13E-4a99-A143-78D715334802")> _
Public Class PropertyValueChangedEventArgs
    Inherits EventArgs

    Private m_Oldvalue As Object = Nothing

    <Description("The value of the grid item before it was changed.")> _
    Public Property OldValue() As Object
        Get
            Return m_Oldvalue
        End Get
        Set(ByVal Value As Object)
            m_Oldvalue = Value
        End Set
    End Property

End Class
