Imports System.ComponentModel
''' <summary>
''' Values match Windows Forms ColumnHeaderStyle. None is 0, so a default value shows no headers.
''' </summary>
<Description("Specifies the styles of the column headers in a ListView control.")> _
Public Enum ColumnHeaderStyle
  ''' <summary>The column headers act like buttons and can perform an action when clicked.</summary>
  Clickable = 2
  ''' <summary>The column headers do not respond to mouse clicks.</summary>
  Nonclickable = 1
  ''' <summary>The control does not display headers.</summary>
  None = 0


End Enum
