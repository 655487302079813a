' Nine one-bit positions, each row in its own four-bit group: Top 1-4, Middle 16-64, Bottom
' 256-1024.
Imports System.ComponentModel
<Description("Specifies alignment of content on the drawing surface.")> _
Public Enum ContentAlignment

  BottomCenter = 512

  BottomLeft = 256

  BottomRight = 1024

  MiddleCenter = 32

  MiddleLeft = 16

  MiddleRight = 64

  TopCenter = 2

  TopLeft = 1

  TopRight = 4


End Enum
