Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' Holds default text, title, buttons and icon that Show uses for arguments left out.
''' </summary>
<Guid("C5DF5E72-26C6-434e-B1C3-ABEBD6F0379B"), ClassInterface(ClassInterfaceType.AutoDual), ProgId(""), Description("Displays a message box that can contain text, buttons, and symbols that inform and instruct the user.")> _
Public Class MessageBox


  Private m_Text As String = Nothing
  Private m_Title As String = Nothing
  Private m_Buttons As MessageBoxButtons = MessageBoxButtons.OK
  Private m_Icon As MessageBoxIcon = MessageBoxIcon.None

  ''' <summary>
  ''' Gets or sets one of the MessageBoxButtons that specifies which buttons to display in the message box.
  ''' </summary>
  Public Property Buttons() As MessageBoxButtons
    <Description("Gets or sets one of the MessageBoxButtons that specifies which buttons to display in the message box.")> Get
      Buttons = m_Buttons
    End Get
    Set(ByVal Value As MessageBoxButtons)
      m_Buttons = Value
    End Set
  End Property

  ''' <summary>
  ''' Gets or sets one of the MessageBoxIcon values that specifies which icon to display in the message box.
  ''' </summary>
  Public Property Icon() As MessageBoxIcon
    <Description("Gets or sets one of the MessageBoxIcon values that specifies which icon to display in the message box.")> Get
      Icon = m_Icon
    End Get
    Set(ByVal Value As MessageBoxIcon)
      m_Icon = Value
    End Set
  End Property

  ''' <summary>
  ''' Displays a message box.
  ''' </summary>
  ''' <param name="text">The text to display in the message box.</param>
  ''' <param name="title">The text to display in the title bar of the message box.</param>
  ''' <param name="buttons">One of the MessageBoxButtons values that specifies which buttons to display in the message box.</param>
  ''' <param name="icon">One of the MessageBoxIcon values that specifies which icon to display in the message box.</param>
  ''' <returns>One of the DialogResult values.</returns>
  <Description("Displays a message box.")> Public Function Show(Optional ByVal text As String = Nothing, Optional ByVal title As String = Nothing, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult

    ' Text and Title fall back to the properties only when the argument is Nothing. An empty
    ' string is shown as given.
    If text Is Nothing Then
      text = m_Text
    End If

    If title Is Nothing Then
      title = m_Title
    End If

    ' An argument equal to its default means "not given" and falls back to the property. Passing
    ' OK or None explicitly therefore cannot override a Buttons or Icon property set to something
    ' else.
    If buttons = MessageBoxButtons.OK Then
      buttons = m_Buttons
    End If

    If icon = MessageBoxIcon.None Then
      icon = m_Icon
    End If

    ' This blocks until the user closes the box and returns the button pressed as a DialogResult.
    Return Global.System.Windows.Forms.MessageBox.Show(text, title, buttons, icon)

  End Function

  Public Property Text() As String
    <Description("Gets or sets the text to display in the message box.")> Get
      Text = m_Text
    End Get
    Set(ByVal Value As String)
      m_Text = Value
    End Set
  End Property

  Public Property Title() As String
    <Description("Gets or sets the text to display in the title bar of the message box.")> Get
      Title = m_Title
    End Get
    Set(ByVal Value As String)
      m_Title = Value
    End Set
  End Property

End Class
