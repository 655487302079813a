' Two appearance choices whose numbers match the Windows Forms Appearance enum.
Imports System.ComponentModel
<Description("Specifies the appearance of a control.")> _
Public Enum Appearance

  Button = 1

  Normal = 0


End Enum
