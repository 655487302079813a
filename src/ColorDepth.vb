' Image color depths whose numeric value is the bits per pixel, e.g. Depth24Bit is 24.
Imports System.ComponentModel
<Description("Specifies the number of colors used to display an image in an ImageList control.")> _
Public Enum ColorDepth

  Depth16Bit = 16

  Depth24Bit = 24

  Depth32Bit = 32

  Depth4Bit = 4

  Depth8Bit = 8


End Enum
