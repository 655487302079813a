' Docking choices numbered as in Windows Forms DockStyle; sequential values, not combinable flags.
Imports System.ComponentModel
<Description("Specifies the position and manner in which a control is docked.")> _
Public Enum DockStyle

  Bottom = 2

  Fill = 5

  Left = 3

  None = 0

  Right = 4

  Top = 1


End Enum
