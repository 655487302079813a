Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Shared base for list wrappers. The parameterless constructor attaches nothing, so derived
''' classes must pass their native control through Attach.
''' </summary>
<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("9BF7B7D2-0690-4F44-A69C-1C95FB02EB05"), Description("Provides a common implementation of members for the ListBox and ComboBox classes.")> Public Class ListControl
  Inherits Control
  Public Sub New()
    MyBase.New()
  End Sub
  Private m_ListControl As Global.System.Windows.Forms.ListControl
  ''' <summary>
  ''' The field is stored before calling the base so both layers refer to the same native control.
  ''' </summary>
  <ComVisible(False)> Public Function Attach(ByVal ListControl As Object)
    m_ListControl = ListControl
    MyBase.Attach(m_ListControl)
  End Function
  '//ListControl
  Public Property DataSource() As Object
    <Description("Gets or sets the data source for this ListControl object.")> Get
      ' A source set as a wrapper is stored unwrapped. A DataView, DataTable, DataSet or ArrayList
      ' is returned in a new wrapper of its kind, as DataGrid does. Any other source is returned as
      ' stored.
      Return If(ParseDataSource(m_ListControl.DataSource), m_ListControl.DataSource)
    End Get
    Set(ByVal Value As Object)
      ' If binding the new value throws, the control is left with no data source.
      m_ListControl.DataSource = Nothing
      ' Wrappers are unwrapped to the object they hold, and an error in binding that object
      ' reaches the caller. Any other value, including Nothing, is bound as given.
      If TypeOf Value Is IConnect Then
        m_ListControl.DataSource = CType(Value, IConnect).Detach
      Else
        m_ListControl.DataSource = Value
      End If
      OnExit(Nothing)
    End Set
  End Property
  Public Property DisplayMember() As String
    <Description("Gets or sets a string that specifies the property of the data source whose contents you want to display.")> Get
      Return m_ListControl.DisplayMember
    End Get
    Set(ByVal Value As String)
      m_ListControl.DisplayMember = Value
      ' DisplayMember also selects the text that ListBoxEx draws for each item.
      OnExit(Nothing)
    End Set
  End Property
  Public Property SelectedValue() As Object
    <Description("Gets or sets the value of the member property specified by the ValueMember property.")> Get
      Return m_ListControl.SelectedValue
    End Get
    Set(ByVal Value As Object)
      m_ListControl.SelectedValue = Value
      OnExit(Nothing)
    End Set
  End Property
  Public Property ValueMember() As String
    <Description("Gets or sets a string that specifies the property of the data source from which to draw the value.")> Get
      Return m_ListControl.ValueMember
    End Get
    Set(ByVal Value As String)
      m_ListControl.ValueMember = Value
      OnExit(Nothing)
    End Set
  End Property
End Class
