Imports System.ComponentModel
Imports System.Runtime.InteropServices

<Guid("266394DC-F1F8-4b71-876F-084FDD521C42"), _
 ClassInterface(ClassInterfaceType.AutoDual), _
 ProgID(""), _
 Description("Provides data for the ColumnClick event.")> _
public class ColumnClickEventArgs
    inherits EventArgs
    
    Public Property Column() as Integer
        <Description("Gets or sets the zero-based index of the column that is clicked.")> _
        Get 
            Return m_Column
        End Get
        Set(ByVal Value as Integer)
            m_Column = Value
        End Set
    End Property
    
    ''' <summary>
    ''' Starts at -1, which is never a valid zero-based column, so an unset instance points at no
    ''' column.
    ''' </summary>
    Private m_Column as Integer = -1

    ''' <summary>
    ''' Publishes this object on the sending ListView, so the script can read the clicked column.
    ''' </summary>
    Public Overrides Function PreProcess() As Boolean
        DirectCast(Me.Sender, ListView).ColumnClickEventArgs = Me
        Return True
    End Function
    
End Class
