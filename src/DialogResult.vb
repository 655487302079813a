Imports System.ComponentModel
''' <summary>
''' Values match Windows Forms DialogResult. None (0) means no result was chosen.
''' </summary>
<Description("Specifies identifiers to indicate the return value of a dialog box.")> _
Public Enum DialogResult
  ''' <summary>The dialog box return value is Abort (usually sent from a button labeled Abort).</summary>
  Abort = 3

  Cancel = 2

  Ignore = 5

  No = 7

  None = 0

  OK = 1

  Retry = 4

  Yes = 6


End Enum
