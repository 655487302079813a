' Border choices numbered as in Windows Forms, so TreeView.BorderStyle converts them by value.
Imports System.ComponentModel
<Description("Specifies the border style of a control.")> _
Public Enum BorderStyle

  Fixed3D = 2

  FixedSingle = 1

  None = 0


End Enum
