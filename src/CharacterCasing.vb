' Text casing modes numbered as in the Windows Forms CharacterCasing enum.
Imports System.ComponentModel
<Description("Specifies the state of a control, such as a check box, that can be checked, unchecked, or set to an indeterminate state.")> _
Public Enum CharacterCasing

  Lower = 2

  Normal = 0

  Upper = 1


End Enum
