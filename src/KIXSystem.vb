' System.ComponentModel supplies the DescriptionAttribute placed on Shortcut and on each of its
' members, so those attributes stop compiling if this import is removed.
Imports System.ComponentModel

''' <summary>
''' Values start at 1 and no member is 0, so a variable of this type that is never assigned holds 0,
''' which matches none of the named members; code that switches on it needs a fallback branch.
''' </summary>
Public Enum StatusBarPanelAutoSize
    Contents = 3
    None = 1
    Spring = 2
End Enum

''' <summary>
''' As with the auto-size enum, there is no zero member, so the type's default value of 0 is not
''' None; None here is 1.
''' </summary>
Public Enum StatusBarPanelBorderStyle
    None = 1
    Raised = 2
    Sunken = 3
End Enum

''' <summary>
''' Members are declared out of numeric order, and their values come only from the explicit numbers.
''' LargeIcon is 0, so it is the default for an unassigned View, and sorting by value gives
''' LargeIcon, Details, SmallIcon, List.
''' </summary>
Public Enum View
    Details = 1
    LargeIcon = 0
    List = 3
    SmallIcon = 2

End Enum

''' <summary>
''' None is 0 and is therefore the default value; Ascending and Descending are 1 and 2, so a test
''' for value &gt; 0 is true only when some sort direction is set.
''' </summary>
Public Enum SortOrder
    Ascending = 1
    Descending = 2
    None = 0
End Enum

''' <summary>
''' Top is 0 and so is the default alignment even though it is declared last; Bottom, Left and Right
''' take 1 to 3.
''' </summary>
Public Enum TabAlignment
    Bottom = 1
    Left = 2
    Right = 3
    Top = 0
End Enum

''' <summary>
''' Normal is 0 and is the default; the two button styles follow as 1 and 2.
''' </summary>
Public Enum TabAppearance
    Buttons = 1
    FlatButtons = 2
    Normal = 0
End Enum

''' <summary>
''' Normal is 0 and is the default; FillToRight is 1 and Fixed is 2.
''' </summary>
Public Enum TabSizeMode
    FillToRight = 1
    Fixed = 2
    Normal = 0
End Enum

''' <summary>
''' Only two values, with Normal as the zero default and Flat as 1.
''' </summary>
Public Enum ToolBarAppearance
    Flat = 1
    Normal = 0
End Enum

''' <summary>
''' Values run from 1 to 4 with no member at 0, so an unassigned variable of this type holds 0,
''' which matches none of the four styles.
''' </summary>
Public Enum ToolBarButtonStyle
    DropDownButton = 4
    PushButton = 1
    Separator = 3
    ToggleButton = 2
End Enum

''' <summary>
''' Underneath is 0 and is therefore the default placement; Right is 1.
''' </summary>
Public Enum ToolBarTextAlign
    Right = 1
    Underneath = 0
End Enum

''' <summary>
''' Unknown is 0, so an unassigned action reads as Unknown; the other four members take 1 to 4 in
''' the order ByKeyboard, ByMouse, Collapse, Expand.
''' </summary>
Public Enum TreeViewAction
    ByKeyboard = 1
    ByMouse = 2
    Collapse = 3
    Expand = 4
    Unknown = 0
End Enum

''' <summary>
''' Auto is 0 and is the default; the remaining modes take 1 to 5 and are declared alphabetically,
''' not by value.
''' </summary>
Public Enum XmlReadMode
    Auto = 0
    DiffGram = 4
    Fragment = 5
    IgnoreSchema = 2
    InferSchema = 3
    ReadSchema = 1
End Enum

''' <summary>
''' WriteSchema is 0 and is therefore the default; IgnoreSchema is 1 and DiffGram is 2.
''' </summary>
Public Enum XmlWriteMode
    DiffGram = 2
    IgnoreSchema = 1
    WriteSchema = 0
End Enum

''' <summary>
''' Each value packs a modifier in the bits above &amp;HFFFF and a key code in the low 16 bits:
''' &amp;H10000 is SHIFT, &amp;H20000 is CTRL, &amp;H40000 is ALT. For example, CtrlShiftA =
''' &amp;H30000 Or 65 = &amp;H30041. Masking with &amp;HFFFF recovers the key and masking with
''' &amp;H70000 recovers the modifiers. Members are declared alphabetically, so declaration order
''' says nothing about value order.
''' </summary>
<Description("Specifies shortcut keys that can be used by menu items.")>
Public Enum Shortcut
    ''' <summary>
    ''' &amp;H40000 marks ALT. Digits use their character codes 48 to 57, so Alt1 = &amp;H40000 Or
    ''' 49 = &amp;H40031.
    ''' </summary>
    <Description("The shortcut keys ALT+0.")> Alt0 = &H40000 Or 48
    <Description("The shortcut keys ALT+1.")> Alt1 = &H40000 Or 49
    <Description("The shortcut keys ALT+2.")> Alt2 = &H40000 Or 50
    <Description("The shortcut keys ALT+3.")> Alt3 = &H40000 Or 51
    <Description("The shortcut keys ALT+4.")> Alt4 = &H40000 Or 52
    <Description("The shortcut keys ALT+5.")> Alt5 = &H40000 Or 53
    <Description("The shortcut keys ALT+6.")> Alt6 = &H40000 Or 54
    <Description("The shortcut keys ALT+7.")> Alt7 = &H40000 Or 55
    <Description("The shortcut keys ALT+8.")> Alt8 = &H40000 Or 56
    <Description("The shortcut keys ALT+9.")> Alt9 = &H40000 Or 57
    ''' <summary>
    ''' The key part here is 8, which the description ties to BACKSPACE; AltBksp therefore equals
    ''' &amp;H40008.
    ''' </summary>
    <Description("The shortcut keys ALT+BACKSPACE.")> AltBksp = &H40000 Or 8
    ''' <summary>
    ''' Function keys F1 to F12 use the consecutive codes &amp;H70 to &amp;H7B. Text sorting places
    ''' F10 to F12 before F2, but the values still rise from F1 upward, for example AltF10 =
    ''' &amp;H40079.
    ''' </summary>
    <Description("The shortcut keys ALT+F1.")> AltF1 = &H40000 Or &H70
    <Description("The shortcut keys ALT+F10.")> AltF10 = &H40000 Or &H79
    <Description("The shortcut keys ALT+F11.")> AltF11 = &H40000 Or &H7A
    <Description("The shortcut keys ALT+F12.")> AltF12 = &H40000 Or &H7B
    <Description("The shortcut keys ALT+F2.")> AltF2 = &H40000 Or &H71
    <Description("The shortcut keys ALT+F3.")> AltF3 = &H40000 Or &H72
    <Description("The shortcut keys ALT+F4.")> AltF4 = &H40000 Or &H73
    <Description("The shortcut keys ALT+F5.")> AltF5 = &H40000 Or &H74
    <Description("The shortcut keys ALT+F6.")> AltF6 = &H40000 Or &H75
    <Description("The shortcut keys ALT+F7.")> AltF7 = &H40000 Or &H76
    <Description("The shortcut keys ALT+F8.")> AltF8 = &H40000 Or &H77
    <Description("The shortcut keys ALT+F9.")> AltF9 = &H40000 Or &H78
    ''' <summary>
    ''' &amp;H20000 marks CTRL, so Ctrl0 = &amp;H20000 Or 48 = &amp;H20030. Only the modifier bit
    ''' separates this from Alt0.
    ''' </summary>
    <Description("The shortcut keys CTRL+0.")> Ctrl0 = &H20000 Or 48
    <Description("The shortcut keys CTRL+1.")> Ctrl1 = &H20000 Or 49
    <Description("The shortcut keys CTRL+2.")> Ctrl2 = &H20000 Or 50
    <Description("The shortcut keys CTRL+3.")> Ctrl3 = &H20000 Or 51
    <Description("The shortcut keys CTRL+4.")> Ctrl4 = &H20000 Or 52
    <Description("The shortcut keys CTRL+5.")> Ctrl5 = &H20000 Or 53
    <Description("The shortcut keys CTRL+6.")> Ctrl6 = &H20000 Or 54
    <Description("The shortcut keys CTRL+7.")> Ctrl7 = &H20000 Or 55
    <Description("The shortcut keys CTRL+8.")> Ctrl8 = &H20000 Or 56
    <Description("The shortcut keys CTRL+9.")> Ctrl9 = &H20000 Or 57
    ''' <summary>
    ''' Letters use the upper-case character codes 65 to 90 for A to Z, so CtrlA = &amp;H20041 and
    ''' CtrlZ = &amp;H2005A.
    ''' </summary>
    <Description("The shortcut keys CTRL+A.")> CtrlA = &H20000 Or 65
    <Description("The shortcut keys CTRL+B.")> CtrlB = &H20000 Or 66
    <Description("The shortcut keys CTRL+C.")> CtrlC = &H20000 Or 67
    <Description("The shortcut keys CTRL+D.")> CtrlD = &H20000 Or 68
    ''' <summary>
    ''' The key part &amp;H2E is the same one used by Del and ShiftDel, so all three share a low 16
    ''' bits and differ only in modifier bits.
    ''' </summary>
    <Description("The shortcut keys CTRL+DELETE.")> CtrlDel = &H20000 Or &H2E
    <Description("The shortcut keys CTRL+E.")> CtrlE = &H20000 Or 69
    <Description("The shortcut keys CTRL+F.")> CtrlF = &H20000 Or 70
    <Description("The shortcut keys CTRL+F1.")> CtrlF1 = &H20000 Or &H70
    <Description("The shortcut keys CTRL+F10.")> CtrlF10 = &H20000 Or &H79
    <Description("The shortcut keys CTRL+F11.")> CtrlF11 = &H20000 Or &H7A
    <Description("The shortcut keys CTRL+F12.")> CtrlF12 = &H20000 Or &H7B
    <Description("The shortcut keys CTRL+F2.")> CtrlF2 = &H20000 Or &H71
    <Description("The shortcut keys CTRL+F3.")> CtrlF3 = &H20000 Or &H72
    <Description("The shortcut keys CTRL+F4.")> CtrlF4 = &H20000 Or &H73
    <Description("The shortcut keys CTRL+F5.")> CtrlF5 = &H20000 Or &H74
    <Description("The shortcut keys CTRL+F6.")> CtrlF6 = &H20000 Or &H75
    <Description("The shortcut keys CTRL+F7.")> CtrlF7 = &H20000 Or &H76
    <Description("The shortcut keys CTRL+F8.")> CtrlF8 = &H20000 Or &H77
    <Description("The shortcut keys CTRL+F9.")> CtrlF9 = &H20000 Or &H78
    <Description("The shortcut keys CTRL+G.")> CtrlG = &H20000 Or 71
    <Description("The shortcut keys CTRL+H.")> CtrlH = &H20000 Or 72
    <Description("The shortcut keys CTRL+I.")> CtrlI = &H20000 Or 73
    ''' <summary>
    ''' INSERT uses key part &amp;H2D, also shared by Ins and ShiftIns.
    ''' </summary>
    <Description("The shortcut keys CTRL+INSERT.")> CtrlIns = &H20000 Or &H2D
    <Description("The shortcut keys CTRL+J.")> CtrlJ = &H20000 Or 74
    <Description("The shortcut keys CTRL+K.")> CtrlK = &H20000 Or 75
    <Description("The shortcut keys CTRL+L.")> CtrlL = &H20000 Or 76
    <Description("The shortcut keys CTRL+M.")> CtrlM = &H20000 Or 77
    <Description("The shortcut keys CTRL+N.")> CtrlN = &H20000 Or 78
    <Description("The shortcut keys CTRL+O.")> CtrlO = &H20000 Or 79
    <Description("The shortcut keys CTRL+P.")> CtrlP = &H20000 Or 80
    <Description("The shortcut keys CTRL+Q.")> CtrlQ = &H20000 Or 81
    <Description("The shortcut keys CTRL+R.")> CtrlR = &H20000 Or 82
    <Description("The shortcut keys CTRL+S.")> CtrlS = &H20000 Or 83
    ''' <summary>
    ''' &amp;H30000 is &amp;H10000 Or &amp;H20000, the SHIFT and CTRL bits together. For example,
    ''' CtrlShift0 = &amp;H30030, and masking with &amp;H20000 is nonzero both for these and for the
    ''' plain CTRL members.
    ''' </summary>
    <Description("The shortcut keys CTRL+SHIFT+0.")> CtrlShift0 = &H30000 Or 48
    <Description("The shortcut keys CTRL+SHIFT+1.")> CtrlShift1 = &H30000 Or 49
    <Description("The shortcut keys CTRL+SHIFT+2.")> CtrlShift2 = &H30000 Or 50
    <Description("The shortcut keys CTRL+SHIFT+3.")> CtrlShift3 = &H30000 Or 51
    <Description("The shortcut keys CTRL+SHIFT+4.")> CtrlShift4 = &H30000 Or 52
    <Description("The shortcut keys CTRL+SHIFT+5.")> CtrlShift5 = &H30000 Or 53
    <Description("The shortcut keys CTRL+SHIFT+6.")> CtrlShift6 = &H30000 Or 54
    <Description("The shortcut keys CTRL+SHIFT+7.")> CtrlShift7 = &H30000 Or 55
    <Description("The shortcut keys CTRL+SHIFT+8.")> CtrlShift8 = &H30000 Or 56
    <Description("The shortcut keys CTRL+SHIFT+9.")> CtrlShift9 = &H30000 Or 57
    <Description("The shortcut keys CTRL+SHIFT+A.")> CtrlShiftA = &H30000 Or 65
    <Description("The shortcut keys CTRL+SHIFT+B.")> CtrlShiftB = &H30000 Or 66
    <Description("The shortcut keys CTRL+SHIFT+C.")> CtrlShiftC = &H30000 Or 67
    <Description("The shortcut keys CTRL+SHIFT+D.")> CtrlShiftD = &H30000 Or 68
    <Description("The shortcut keys CTRL+SHIFT+E.")> CtrlShiftE = &H30000 Or 69
    <Description("The shortcut keys CTRL+SHIFT+F.")> CtrlShiftF = &H30000 Or 70
    ''' <summary>
    ''' CtrlShiftF1 = &amp;H30000 Or &amp;H70 = &amp;H30070. The function-key codes match those used
    ''' with ALT, CTRL and SHIFT alone.
    ''' </summary>
    <Description("The shortcut keys CTRL+SHIFT+F1.")> CtrlShiftF1 = &H30000 Or &H70
    <Description("The shortcut keys CTRL+SHIFT+F10.")> CtrlShiftF10 = &H30000 Or &H79
    <Description("The shortcut keys CTRL+SHIFT+F11.")> CtrlShiftF11 = &H30000 Or &H7A
    <Description("The shortcut keys CTRL+SHIFT+F12.")> CtrlShiftF12 = &H30000 Or &H7B
    <Description("The shortcut keys CTRL+SHIFT+F2.")> CtrlShiftF2 = &H30000 Or &H71
    <Description("The shortcut keys CTRL+SHIFT+F3.")> CtrlShiftF3 = &H30000 Or &H72
    <Description("The shortcut keys CTRL+SHIFT+F4.")> CtrlShiftF4 = &H30000 Or &H73
    <Description("The shortcut keys CTRL+SHIFT+F5.")> CtrlShiftF5 = &H30000 Or &H74
    <Description("The shortcut keys CTRL+SHIFT+F6.")> CtrlShiftF6 = &H30000 Or &H75
    <Description("The shortcut keys CTRL+SHIFT+F7.")> CtrlShiftF7 = &H30000 Or &H76
    <Description("The shortcut keys CTRL+SHIFT+F8.")> CtrlShiftF8 = &H30000 Or &H77
    <Description("The shortcut keys CTRL+SHIFT+F9.")> CtrlShiftF9 = &H30000 Or &H78
    <Description("The shortcut keys CTRL+SHIFT+G.")> CtrlShiftG = &H30000 Or 71
    <Description("The shortcut keys CTRL+SHIFT+H.")> CtrlShiftH = &H30000 Or 72
    <Description("The shortcut keys CTRL+SHIFT+I.")> CtrlShiftI = &H30000 Or 73
    <Description("The shortcut keys CTRL+SHIFT+J.")> CtrlShiftJ = &H30000 Or 74
    <Description("The shortcut keys CTRL+SHIFT+K.")> CtrlShiftK = &H30000 Or 75
    <Description("The shortcut keys CTRL+SHIFT+L.")> CtrlShiftL = &H30000 Or 76
    <Description("The shortcut keys CTRL+SHIFT+M.")> CtrlShiftM = &H30000 Or 77
    <Description("The shortcut keys CTRL+SHIFT+N.")> CtrlShiftN = &H30000 Or 78
    <Description("The shortcut keys CTRL+SHIFT+O.")> CtrlShiftO = &H30000 Or 79
    <Description("The shortcut keys CTRL+SHIFT+P.")> CtrlShiftP = &H30000 Or 80
    <Description("The shortcut keys CTRL+SHIFT+Q.")> CtrlShiftQ = &H30000 Or 81
    <Description("The shortcut keys CTRL+SHIFT+R.")> CtrlShiftR = &H30000 Or 82
    <Description("The shortcut keys CTRL+SHIFT+S.")> CtrlShiftS = &H30000 Or 83
    ''' <summary>
    ''' CtrlShift letters run through the full alphabet up to Z (90), unlike the SHIFT-only members,
    ''' which cover no letters.
    ''' </summary>
    <Description("The shortcut keys CTRL+SHIFT+T.")> CtrlShiftT = &H30000 Or 84
    <Description("The shortcut keys CTRL+SHIFT+U.")> CtrlShiftU = &H30000 Or 85
    <Description("The shortcut keys CTRL+SHIFT+V.")> CtrlShiftV = &H30000 Or 86
    <Description("The shortcut keys CTRL+SHIFT+W.")> CtrlShiftW = &H30000 Or 87
    <Description("The shortcut keys CTRL+SHIFT+X.")> CtrlShiftX = &H30000 Or 88
    <Description("The shortcut keys CTRL+SHIFT+Y.")> CtrlShiftY = &H30000 Or 89
    <Description("The shortcut keys CTRL+SHIFT+Z.")> CtrlShiftZ = &H30000 Or 90
    ''' <summary>
    ''' Alphabetical order places CtrlT after all the CtrlShift members; its value &amp;H20054 still
    ''' follows CtrlS (&amp;H20053) in numeric order.
    ''' </summary>
    <Description("The shortcut keys CTRL+T.")> CtrlT = &H20000 Or 84
    <Description("The shortcut keys CTRL+U")> CtrlU = &H20000 Or 85
    <Description("The shortcut keys CTRL+V.")> CtrlV = &H20000 Or 86
    <Description("The shortcut keys CTRL+W.")> CtrlW = &H20000 Or 87
    <Description("The shortcut keys CTRL+X.")> CtrlX = &H20000 Or 88
    <Description("The shortcut keys CTRL+Y.")> CtrlY = &H20000 Or 89
    <Description("The shortcut keys CTRL+Z.")> CtrlZ = &H20000 Or 90
    ''' <summary>
    ''' Members with no modifier bits are just the key code, so Del = &amp;H2E and each unmodified
    ''' value is below &amp;H10000.
    ''' </summary>
    <Description("The shortcut key DELETE.")> Del = &H2E
    ''' <summary>
    ''' Unmodified F1 is &amp;H70, the same low part as every other F1 combination, for example
    ''' ShiftF1 And &amp;HFFFF = &amp;H70.
    ''' </summary>
    <Description("The shortcut key F1.")> F1 = &H70
    <Description("The shortcut key F10.")> F10 = &H79
    <Description("The shortcut key F11.")> F11 = &H7A
    <Description("The shortcut key F12.")> F12 = &H7B
    <Description("The shortcut key F2.")> F2 = &H71
    <Description("The shortcut key F3.")> F3 = &H72
    <Description("The shortcut key F4.")> F4 = &H73
    <Description("The shortcut key F5.")> F5 = &H74
    <Description("The shortcut key F6.")> F6 = &H75
    <Description("The shortcut key F7.")> F7 = &H76
    <Description("The shortcut key F8.")> F8 = &H77
    <Description("The shortcut key F9.")> F9 = &H78
    <Description("The shortcut key INSERT.")> Ins = &H2D
    ''' <summary>
    ''' None is 0, so it is both the default for an unassigned Shortcut and the only member whose
    ''' key part is 0.
    ''' </summary>
    <Description("No shortcut key is associated with the menu item.")> None = 0
    ''' <summary>
    ''' &amp;H10000 marks SHIFT alone. Checked member by member, SHIFT is combined only with DELETE,
    ''' INSERT and F1 to F12, giving for example ShiftDel = &amp;H1002E.
    ''' </summary>
    <Description("The shortcut keys SHIFT+DELETE.")> ShiftDel = &H10000 Or &H2E
    <Description("The shortcut keys SHIFT+F1.")> ShiftF1 = &H10000 Or &H70
    <Description("The shortcut keys SHIFT+F10.")> ShiftF10 = &H10000 Or &H79
    <Description("The shortcut keys SHIFT+F11.")> ShiftF11 = &H10000 Or &H7A
    <Description("The shortcut keys SHIFT+F12.")> ShiftF12 = &H10000 Or &H7B
    <Description("The shortcut keys SHIFT+F2.")> ShiftF2 = &H10000 Or &H71
    <Description("The shortcut keys SHIFT+F3.")> ShiftF3 = &H10000 Or &H72
    <Description("The shortcut keys SHIFT+F4.")> ShiftF4 = &H10000 Or &H73
    <Description("The shortcut keys SHIFT+F5.")> ShiftF5 = &H10000 Or &H74
    <Description("The shortcut keys SHIFT+F6.")> ShiftF6 = &H10000 Or &H75
    <Description("The shortcut keys SHIFT+F7.")> ShiftF7 = &H10000 Or &H76
    <Description("The shortcut keys SHIFT+F8.")> ShiftF8 = &H10000 Or &H77
    <Description("The shortcut keys SHIFT+F9.")> ShiftF9 = &H10000 Or &H78
    ''' <summary>
    ''' ShiftIns = &amp;H10000 Or &amp;H2D = &amp;H1002D, the largest key part among the SHIFT-only
    ''' members is &amp;H7B from ShiftF12.
    ''' </summary>
    <Description("The shortcut keys SHIFT+INSERT.")> ShiftIns = &H10000 Or &H2D
End Enum

''' <summary>
''' The explicit hex values are not contiguous and leave gaps, such as nothing between &amp;H11 and
''' &amp;H15, so code must not step through them with arithmetic or treat the values as indexes.
''' Desktop is &amp;H0 and is the default for an unassigned variable.
''' </summary>
Public Enum SpecialFolder
    ApplicationData = &H1A
    CommonApplicationData = &H23
    CommonProgramFiles = &H2B
    Cookies = &H21
    Desktop = &H0
    ''' <summary>
    ''' DesktopDirectory (&amp;H10) is a separate value from Desktop (&amp;H0), so the two must not
    ''' be used in place of each other.
    ''' </summary>
    DesktopDirectory = &H10 ' Directory used for physical file storage of Desktop objects.
    Favorites = &H6 ' Directory that serves as a common repository for URLs of favorite web sites.
    History = &H22
    InternetCache = &H20
    LocalApplicationData = &H1C
    MyComputer = &H11 ' Virtual folder containing everything on the local computer (storage devices, printers, and Control Panel) 
    MyMusic = &HD
    MyPictures = &H27
    Personal = &H5 ' Directory used to store user documents.
    ProgramFiles = &H26
    Programs = &H2 ' User program groups.
    Recent = &H8 ' Directory that contains recently opened Explorer paths in MRU order.
    SendTo = &H9 ' Directory that contains copyto/moveto/sendto menu items.
    StartMenu = &HB ' Start menu folder.
    Startup = &H7 ' User startup program group.
    ''' <summary>
    ''' System is a member name inside this enum; from inside the enum the qualified form is
    ''' SpecialFolder.System.
    ''' </summary>
    System = &H25
    Templates = &H15 ' Directory that contains document templates.

End Enum
