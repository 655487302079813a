Imports System.ComponentModel
''' <summary>
''' Values match Windows Forms ComboBoxStyle. Simple is 0, so an unset value means Simple.
''' </summary>
<Description("Specifies the ComboBox style.")> _
Public Enum ComboBoxStyle
  ''' <summary>The text portion is editable. The user must click the arrow button to display the list.</summary>
  DropDown = 1
  ''' <summary>The text portion is not editable. The user must choose an item from the list.</summary>
  DropDownList = 2
  ''' <summary>The list is always visible, and the text portion is editable.</summary>
  Simple = 0


End Enum
