''' <summary>
''' One bit per edge, matching Windows Forms values; edges combine with Or.
''' </summary>
Public Enum AnchorStyles
  Bottom = 2
  Left = 4
  None = 0
  Right = 8
  Top = 1
End Enum
