Imports System.ComponentModel
''' <summary>
''' Values match Windows Forms CheckState. Unchecked is 0, so a default value reads as unchecked.
''' </summary>
<Description("Specifies the state of a control, such as a check box, that can be checked, unchecked, or set to an indeterminate state.")> _
Public Enum CheckState
  ''' <summary>The control is checked. Corresponds to true.</summary>
  Checked = 1
  ''' <summary>The control is indeterminate.</summary>
  Indeterminate = 2
  ''' <summary>The control is unchecked. Corresponds to false.</summary>
  Unchecked = 0

End Enum
