' Wraps a System.Drawing.Color value in a class so COM clients can read its alpha, red, green and
' blue components, its name and its packed ARGB integer, and can obtain new colors. Each instance
' holds one color value in a private field. Attach is the only code that writes that field, and
' every COM-visible member only reads it. The factory methods and named-color properties are
' instance members, so a COM client first creates an instance with the parameterless constructor
' and then calls them on it, for example obj.FromRgb(255, 128, 0) or obj.Red. Each of those calls
' returns a fresh wrapper and leaves the instance it was called on unchanged.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' AutoDual generates a class interface from the public members that are not marked
''' ComVisible(false), so adding, removing or reordering public members changes the interface that
''' COM clients bind to.
''' </summary>
<ClassInterface(ClassInterfaceType.AutoDual)> _
<ProgId("")> _
<Description("Represents an ARGB color.")> _
Public Class Color
	''' <summary>
	''' The only state of the class; A, R, G, B, Name, IsEmpty and ToArgb all read straight through
	''' to it. The parameterless constructor leaves it at the structure's default, which is the same
	''' value as System.Drawing.Color.Empty, so IsEmpty reports True for such an instance.
	''' </summary>
	Private m_Color As Global.System.Drawing.Color
	''' <summary>
	''' COM can create the class only through a public parameterless constructor; the overloaded
	''' constructors below are reachable only from .NET code. The new instance wraps the empty
	''' color, so A, R, G and B are all 0 and IsEmpty is True until Attach is called.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' The structure is boxed into Attach's Object parameter; because the argument is always a
	''' non-null Color, the null fallback and the cast inside Attach both succeed on this path.
	''' </summary>
	Public Sub New(color As Global.System.Drawing.Color)
		Attach(color)
	End Sub
	
	''' <summary>
	''' The enumeration member is turned into a color first, so the wrapper keeps it as a known
	''' color: Name then gives the member name, such as "Coral" for KnownColor.Coral, rather than a
	''' hexadecimal string. Every named-color property in this class creates its result through this
	''' constructor.
	''' </summary>
	Public Sub New(color As KnownColor)
		Attach(Global.System.Drawing.Color.FromKnownColor(color))
	End Sub

	''' <summary>
	''' Hidden from COM together with Detach, so the class interface exposes only Integer, String,
	''' Boolean and Color members. .NET code can still call Attach after construction to replace the
	''' wrapped value, which changes what every read-only member of this instance reports.
	''' </summary>
	<ComVisible(false)> _
	Public Function Attach(color As Object) As Object
		' A Nothing argument becomes the default structure, so the wrapper reads as empty instead
		' of failing. A non-null value that is not a System.Drawing.Color throws
		' InvalidCastException at CType. Every constructor that takes a color comes through here,
		' and this is the only assignment to m_Color.
		m_Color = CType(If(color, Global.System.Drawing.Color.Empty), Global.System.Drawing.Color)
	End Function

	''' <summary>
	''' The wrapped value is returned as a copy, because System.Drawing.Color is a value type, so
	''' changing the returned structure has no effect on this wrapper. This gives .NET code a way to
	''' get back to the framework type from a wrapper it received from COM.
	''' </summary>
	<ComVisible(false)> _
	Public Function Detach() As Global.System.Drawing.Color
		Detach = m_Color
	End Function

	''' <summary>
	''' A, R, G and B widen the byte components to Integer, so each value lies in 0 to 255. For a
	''' color made by FromArgb(128, 255, 0, 0), A is 128, R is 255, and G and B are 0.
	''' </summary>
	Public ReadOnly Property A As Integer
		<Description("Gets the alpha component value of this Color structure.")> _
		get
			A = m_Color.A
		End get
	End Property

	Public ReadOnly Property R As Integer
		<Description("Gets the red component value of this Color structure.")> _
		get
			R = m_Color.R
		End get
	End Property

	Public ReadOnly Property G As Integer
		<Description("Gets the green component value of this Color structure.")> _
		get
			G = m_Color.G
		End get
	End Property

	Public ReadOnly Property B As Integer
		<Description("Gets the blue component value of this Color structure.")> _
		get
			B = m_Color.B
		End get
	End Property

	''' <summary>
	''' For a named or known color, Name is that name. For a color built from numbers, it is the
	''' ARGB value in lowercase hexadecimal, so FromRgb(255, 128, 0).Name is "ffff8000".
	''' </summary>
	Public ReadOnly Property Name As String
		<Description("Gets the name of this Color Name. This will either return the user-defined name of the color, if the color was created from a name, or the name of the known color. For custom colors, the RGB value will be returned.")> _
		get
			Name = m_Color.Name
		End get
	End Property

	''' <summary>
	''' The components are packed with alpha in the high byte down to blue in the low byte. Because
	''' the result is a signed 32-bit Integer, any alpha of 128 or more makes it negative:
	''' FromRgb(255, 128, 0) gives &amp;HFFFF8000, read as -32768, and FromArgb(128, 255, 0, 0)
	''' gives &amp;H80FF0000, read as -2130771968.
	''' </summary>
	<Description("Gets the 32-bit ARGB value of this Color structure.")> _
	Public Function ToArgb() As Integer
		Return m_Color.ToArgb
	End Function

	''' <summary>
	''' This is an instance method only so that COM can reach it through an object; it ignores this
	''' instance's color and returns a new wrapper. System.Drawing.Color.FromArgb throws
	''' ArgumentException when any of the four values is outside 0 to 255, so FromArgb(256, 0, 0, 0)
	''' fails instead of producing a wrapper.
	''' </summary>
	<Description("Creates a Color structure from the four 8-bit ARGB component (alpha, red, green, and blue) values.")> _
	Public Function FromArgb(alpha As Integer, red As Integer, green As Integer, blue As Integer) As Color
		return new Color(Global.System.Drawing.Color.FromArgb(alpha, red, green, blue))
	End Function

	''' <summary>
	''' Works like FromArgb with alpha fixed at 255, so FromRgb(0, 0, 255) and FromArgb(255, 0, 0,
	''' 255) give equal ARGB values. The same 0 to 255 range check still applies to each of the
	''' three components.
	''' </summary>
	<Description("Creates a Color structure from the specified 8-bit color values (red, green, and blue). The alpha value is implicitly 255 (fully opaque).")> _
	Public Function FromRgb(red As Integer, green As Integer, blue As Integer) As Color
		Return new Color(Global.System.Drawing.Color.FromArgb(red, green, blue))
	End Function

	''' <summary>
	''' Known-color names are matched without regard to case and produce a known color with the
	''' usual components. An unrecognized name still succeeds: the result keeps that name, but its
	''' ARGB is 0 and IsEmpty is False, so IsEmpty cannot be used to detect a bad name.
	''' </summary>
	<Description("Creates a Color structure from the specified name of a pre-defined color.")> _
	Public Function FromName(name As String) As Color
		Return new Color(Global.System.Drawing.Color.FromName(name))
	End Function

	' System-defined colors
	public readonly Property ActiveBorder() As Color
		<Description("A system-defined color.")> _
		Get
			' Each named-color property builds a new wrapper on every read. Two reads of the same
			' property therefore give two distinct objects with equal values, and comparing them
			' by reference, from COM or from .NET, reports them as different.
			Return new Color(KnownColor.ActiveBorder)
		End Get
	End Property

	public readonly Property ActiveCaption() As Color
		<Description("A system-defined color.")> _
		Get
			' ActiveBorder, ActiveCaption and ActiveCaptionText name user-interface elements. For
			' system colors like these, System.Drawing takes the component values from the current
			' system color settings rather than from a fixed table. A, R, G, B and ToArgb can
			' therefore differ between machines or display settings, while Name stays the
			' enumeration member's name.
			Return new Color(KnownColor.ActiveCaption)
		End Get
	End Property

	public readonly Property ActiveCaptionText() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.ActiveCaptionText)
		End Get
	End Property

	public readonly Property AliceBlue() As Color
		<Description("A system-defined color.")> _
		Get
			' Web-style named colors such as AliceBlue have fixed component values, so they report
			' the same ARGB on any machine, unlike the system colors.
			Return new Color(KnownColor.AliceBlue)
		End Get
	End Property

	public readonly Property AntiqueWhite() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.AntiqueWhite)
		End Get
	End Property

	public readonly Property AppWorkspace() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.AppWorkspace)
		End Get
	End Property

	public readonly Property Aqua() As Color
		<Description("A system-defined color.")> _
		Get
			' Aqua and Cyan share the ARGB value &HFF00FFFF but have different names, so comparing
			' by ToArgb treats them as equal while comparing by Name does not.
			Return new Color(KnownColor.Aqua)
		End Get
	End Property

	public readonly Property Aquamarine() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Aquamarine)
		End Get
	End Property

	public readonly Property Azure() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Azure)
		End Get
	End Property

	public readonly Property Beige() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Beige)
		End Get
	End Property

	public readonly Property Bisque() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Bisque)
		End Get
	End Property

	public readonly Property Black() As Color
		<Description("A system-defined color.")> _
		Get
			' Black is fully opaque, with A at 255 and R, G and B at 0, so its ToArgb is
			' &HFF000000, read as -16777216.
			Return new Color(KnownColor.Black)
		End Get
	End Property

	public readonly Property BlanchedAlmond() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.BlanchedAlmond)
		End Get
	End Property

	public readonly Property Blue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Blue)
		End Get
	End Property

	public readonly Property BlueViolet() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.BlueViolet)
		End Get
	End Property

	public readonly Property Brown() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Brown)
		End Get
	End Property

	public readonly Property BurlyWood() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.BurlyWood)
		End Get
	End Property

	public readonly Property CadetBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.CadetBlue)
		End Get
	End Property

	public readonly Property Chartreuse() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Chartreuse)
		End Get
	End Property

	public readonly Property Chocolate() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Chocolate)
		End Get
	End Property

	public readonly Property [Control]() As Color
		<Description("A system-defined color.")> _
		Get
			' Control, ControlDark, ControlDarkDark, ControlLight, ControlLightLight and
			' ControlText are system colors like ActiveBorder, so their component values follow
			' the system settings rather than fixed numbers.
			Return new Color(KnownColor.Control)
		End Get
	End Property

	public readonly Property ControlDark() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.ControlDark)
		End Get
	End Property

	public readonly Property ControlDarkDark() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.ControlDarkDark)
		End Get
	End Property

	public readonly Property ControlLight() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.ControlLight)
		End Get
	End Property

	public readonly Property ControlLightLight() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.ControlLightLight)
		End Get
	End Property

	public readonly Property ControlText() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.ControlText)
		End Get
	End Property

	public readonly Property Coral() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Coral)
		End Get
	End Property

	public readonly Property CornflowerBlue() As Color
		<Description("[To be supplied.]")> _
		Get
			Return new Color(KnownColor.CornflowerBlue)
		End Get
	End Property

	public readonly Property Cornsilk() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Cornsilk)
		End Get
	End Property

	public readonly Property Crimson() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Crimson)
		End Get
	End Property

	public readonly Property Cyan() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Cyan)
		End Get
	End Property

	public readonly Property DarkBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkBlue)
		End Get
	End Property

	public readonly Property DarkCyan() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkCyan)
		End Get
	End Property

	public readonly Property DarkGoldenrod() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkGoldenrod)
		End Get
	End Property

	public readonly Property DarkGray() As Color
		<Description("A system-defined color.")> _
		Get
			' The fixed values do not follow the words in the names: DarkGray has 169 in each of
			' R, G and B, while Gray below has 128, so DarkGray is the lighter of the two.
			Return new Color(KnownColor.DarkGray)
		End Get
	End Property

	public readonly Property DarkGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkGreen)
		End Get
	End Property

	public readonly Property DarkKhaki() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkKhaki)
		End Get
	End Property

	public readonly Property DarkMagenta() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkMagenta)
		End Get
	End Property

	public readonly Property DarkOliveGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkOliveGreen)
		End Get
	End Property

	public readonly Property DarkOrange() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkOrange)
		End Get
	End Property

	public readonly Property DarkOrchid() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkOrchid)
		End Get
	End Property

	public readonly Property DarkRed() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkRed)
		End Get
	End Property

	public readonly Property DarkSalmon() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkSalmon)
		End Get
	End Property

	public readonly Property DarkSeaGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkSeaGreen)
		End Get
	End Property

	public readonly Property DarkSlateBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkSlateBlue)
		End Get
	End Property

	public readonly Property DarkSlateGray() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkSlateGray)
		End Get
	End Property

	public readonly Property DarkTurquoise() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkTurquoise)
		End Get
	End Property

	public readonly Property DarkViolet() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DarkViolet)
		End Get
	End Property

	public readonly Property DeepPink() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DeepPink)
		End Get
	End Property

	public readonly Property DeepSkyBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DeepSkyBlue)
		End Get
	End Property

	public readonly Property Desktop() As Color
		<Description("A system-defined color.")> _
		Get
			' Desktop is a system color, so its values depend on the system settings in the same
			' way as ActiveBorder.
			Return new Color(KnownColor.Desktop)
		End Get
	End Property

	public readonly Property DimGray() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DimGray)
		End Get
	End Property

	public readonly Property DodgerBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.DodgerBlue)
		End Get
	End Property

	public readonly Property Firebrick() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Firebrick)
		End Get
	End Property

	public readonly Property FloralWhite() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.FloralWhite)
		End Get
	End Property

	public readonly Property ForestGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.ForestGreen)
		End Get
	End Property

	public readonly Property Fuchsia() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Fuchsia)
		End Get
	End Property

	public readonly Property Gainsboro() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Gainsboro)
		End Get
	End Property

	public readonly Property GhostWhite() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.GhostWhite)
		End Get
	End Property

	public readonly Property Gold() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Gold)
		End Get
	End Property

	public readonly Property Goldenrod() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Goldenrod)
		End Get
	End Property

	public readonly Property Gray() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Gray)
		End Get
	End Property

	public readonly Property GrayText() As Color
		<Description("A system-defined color.")> _
		Get
			' GrayText is a system color whose values come from the system settings, unlike the
			' fixed Gray above it.
			Return new Color(KnownColor.GrayText)
		End Get
	End Property

	public readonly Property Green() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Green)
		End Get
	End Property

	public readonly Property GreenYellow() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.GreenYellow)
		End Get
	End Property

	public readonly Property Highlight() As Color
		<Description("A system-defined color.")> _
		Get
			' Highlight and HighlightText are system colors that form a pair for selected content;
			' both follow the system settings.
			Return new Color(KnownColor.Highlight)
		End Get
	End Property

	public readonly Property HighlightText() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.HighlightText)
		End Get
	End Property

	public readonly Property Honeydew() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Honeydew)
		End Get
	End Property

	public readonly Property HotPink() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.HotPink)
		End Get
	End Property

	public readonly Property HotTrack() As Color
		<Description("A system-defined color.")> _
		Get
			' HotTrack is a system color, so its components depend on the system settings rather
			' than on a fixed table.
			Return new Color(KnownColor.HotTrack)
		End Get
	End Property

	public readonly Property InactiveBorder() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.InactiveBorder)
		End Get
	End Property

	public readonly Property InactiveCaption() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.InactiveCaption)
		End Get
	End Property

	public readonly Property InactiveCaptionText() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.InactiveCaptionText)
		End Get
	End Property

	public readonly Property IndianRed() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.IndianRed)
		End Get
	End Property

	public readonly Property Indigo() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Indigo)
		End Get
	End Property

	public readonly Property Info() As Color
		<Description("A system-defined color.")> _
		Get
			' Info and InfoText are system colors; their values follow the system settings like
			' the other user-interface entries.
			Return new Color(KnownColor.Info)
		End Get
	End Property

	public readonly Property InfoText() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.InfoText)
		End Get
	End Property

	Public ReadOnly Property IsEmpty As Boolean
		<Description("Specifies whether this Color structure is uninitialized.")> _
		Get
			' True only when the wrapped value is the empty structure, which happens after the
			' parameterless constructor or after Attach(Nothing). A color with every component 0,
			' such as FromArgb(0, 0, 0, 0), is not empty, and neither is Transparent. Unlike its
			' neighbours in this block, this property reads this instance's state rather than
			' building a new wrapper.
			Return m_Color.IsEmpty
		End Get
	End Property

	public readonly Property Ivory() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Ivory)
		End Get
	End Property

	public readonly Property Khaki() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Khaki)
		End Get
	End Property

	public readonly Property Lavender() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Lavender)
		End Get
	End Property

	public readonly Property LavenderBlush() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LavenderBlush)
		End Get
	End Property

	public readonly Property LawnGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LawnGreen)
		End Get
	End Property

	public readonly Property LemonChiffon() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LemonChiffon)
		End Get
	End Property

	public readonly Property LightBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LightBlue)
		End Get
	End Property

	public readonly Property LightCoral() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LightCoral)
		End Get
	End Property

	public readonly Property LightCyan() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LightCyan)
		End Get
	End Property

	public readonly Property LightGoldenrodYellow() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LightGoldenrodYellow)
		End Get
	End Property

	public readonly Property LightGray() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LightGray)
		End Get
	End Property

	public readonly Property LightGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LightGreen)
		End Get
	End Property

	public readonly Property LightPink() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LightPink)
		End Get
	End Property

	public readonly Property LightSalmon() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LightSalmon)
		End Get
	End Property

	public readonly Property LightSeaGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LightSeaGreen)
		End Get
	End Property

	public readonly Property LightSkyBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LightSkyBlue)
		End Get
	End Property

	public readonly Property LightSlateGray() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LightSlateGray)
		End Get
	End Property

	public readonly Property LightSteelBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LightSteelBlue)
		End Get
	End Property

	public readonly Property LightYellow() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LightYellow)
		End Get
	End Property

	public readonly Property Lime() As Color
		<Description("A system-defined color.")> _
		Get
			' The fixed values here do not match the words either: Lime is full green, with R and
			' B at 0 and G at 255, while Green is 0, 128, 0.
			Return new Color(KnownColor.Lime)
		End Get
	End Property

	public readonly Property LimeGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.LimeGreen)
		End Get
	End Property

	public readonly Property Linen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Linen)
		End Get
	End Property

	public readonly Property Magenta() As Color
		<Description("A system-defined color.")> _
		Get
			' Magenta has the same ARGB as Fuchsia, &HFFFF00FF, read as -65281, but a different
			' Name, so value comparisons treat the two as equal and name comparisons do not.
			Return new Color(KnownColor.Magenta)
		End Get
	End Property

	public readonly Property Maroon() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Maroon)
		End Get
	End Property

	public readonly Property MediumAquamarine() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.MediumAquamarine)
		End Get
	End Property

	public readonly Property MediumBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.MediumBlue)
		End Get
	End Property

	public readonly Property MediumOrchid() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.MediumOrchid)
		End Get
	End Property

	public readonly Property MediumPurple() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.MediumPurple)
		End Get
	End Property

	public readonly Property MediumSeaGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.MediumSeaGreen)
		End Get
	End Property

	public readonly Property MediumSlateBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.MediumSlateBlue)
		End Get
	End Property

	public readonly Property MediumSpringGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.MediumSpringGreen)
		End Get
	End Property

	public readonly Property MediumTurquoise() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.MediumTurquoise)
		End Get
	End Property

	public readonly Property MediumVioletRed() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.MediumVioletRed)
		End Get
	End Property

	public readonly Property Menu() As Color
		<Description("A system-defined color.")> _
		Get
			' Menu and MenuText are system colors; their values come from the current system
			' settings.
			Return new Color(KnownColor.Menu)
		End Get
	End Property

	public readonly Property MenuText() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.MenuText)
		End Get
	End Property

	public readonly Property MidnightBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.MidnightBlue)
		End Get
	End Property

	public readonly Property MintCream() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.MintCream)
		End Get
	End Property

	public readonly Property MistyRose() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.MistyRose)
		End Get
	End Property

	public readonly Property Moccasin() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Moccasin)
		End Get
	End Property

	public readonly Property NavajoWhite() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.NavajoWhite)
		End Get
	End Property

	public readonly Property Navy() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Navy)
		End Get
	End Property

	public readonly Property OldLace() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.OldLace)
		End Get
	End Property

	public readonly Property Olive() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Olive)
		End Get
	End Property

	public readonly Property OliveDrab() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.OliveDrab)
		End Get
	End Property

	public readonly Property Orange() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Orange)
		End Get
	End Property

	public readonly Property OrangeRed() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.OrangeRed)
		End Get
	End Property

	public readonly Property Orchid() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Orchid)
		End Get
	End Property

	public readonly Property PaleGoldenrod() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.PaleGoldenrod)
		End Get
	End Property

	public readonly Property PaleGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.PaleGreen)
		End Get
	End Property

	public readonly Property PaleTurquoise() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.PaleTurquoise)
		End Get
	End Property

	public readonly Property PaleVioletRed() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.PaleVioletRed)
		End Get
	End Property

	public readonly Property PapayaWhip() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.PapayaWhip)
		End Get
	End Property

	public readonly Property PeachPuff() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.PeachPuff)
		End Get
	End Property

	public readonly Property Peru() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Peru)
		End Get
	End Property

	public readonly Property Pink() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Pink)
		End Get
	End Property

	public readonly Property Plum() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Plum)
		End Get
	End Property

	public readonly Property PowderBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.PowderBlue)
		End Get
	End Property

	public readonly Property Purple() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Purple)
		End Get
	End Property

	public readonly Property Red() As Color
		<Description("A system-defined color.")> _
		Get
			' Red is opaque pure red, &HFFFF0000, read as -65536. A wrapper from FromRgb(255, 0,
			' 0) has the same ARGB, but its Name is "ffff0000" rather than "Red".
			Return new Color(KnownColor.Red)
		End Get
	End Property

	public readonly Property RosyBrown() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.RosyBrown)
		End Get
	End Property

	public readonly Property RoyalBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.RoyalBlue)
		End Get
	End Property

	public readonly Property SaddleBrown() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.SaddleBrown)
		End Get
	End Property

	public readonly Property Salmon() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Salmon)
		End Get
	End Property

	public readonly Property SandyBrown() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.SandyBrown)
		End Get
	End Property

	public readonly Property ScrollBar() As Color
		<Description("A system-defined color.")> _
		Get
			' ScrollBar is a system color, so its values follow the system settings like the other
			' user-interface entries.
			Return new Color(KnownColor.ScrollBar)
		End Get
	End Property

	public readonly Property SeaGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.SeaGreen)
		End Get
	End Property

	public readonly Property SeaShell() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.SeaShell)
		End Get
	End Property

	public readonly Property Sienna() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Sienna)
		End Get
	End Property

	public readonly Property Silver() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Silver)
		End Get
	End Property

	public readonly Property SkyBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.SkyBlue)
		End Get
	End Property

	public readonly Property SlateBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.SlateBlue)
		End Get
	End Property

	public readonly Property SlateGray() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.SlateGray)
		End Get
	End Property

	public readonly Property Snow() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Snow)
		End Get
	End Property

	public readonly Property SpringGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.SpringGreen)
		End Get
	End Property

	public readonly Property SteelBlue() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.SteelBlue)
		End Get
	End Property

	public readonly Property Tan() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Tan)
		End Get
	End Property

	public readonly Property Teal() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Teal)
		End Get
	End Property

	public readonly Property Thistle() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Thistle)
		End Get
	End Property

	public readonly Property Tomato() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Tomato)
		End Get
	End Property

	public readonly Property Transparent() As Color
		<Description("A system-defined color.")> _
		Get
			' Transparent has alpha 0 over white components, so A is 0 and R, G and B are 255. Its
			' ToArgb is &H00FFFFFF, or 16777215. It is not empty, and it differs in ARGB from
			' FromArgb(0, 0, 0, 0), which is 0.
			Return new Color(KnownColor.Transparent)
		End Get
	End Property

	public readonly Property Turquoise() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Turquoise)
		End Get
	End Property

	public readonly Property Violet() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Violet)
		End Get
	End Property

	public readonly Property Wheat() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.Wheat)
		End Get
	End Property

	public readonly Property White() As Color
		<Description("A system-defined color.")> _
		Get
			' White is &HFFFFFFFF, read as -1. FromRgb(255, 255, 255) gives the same ToArgb, but
			' its Name is "ffffffff", while this property's Name is "White".
			Return new Color(KnownColor.White)
		End Get
	End Property

	public readonly Property WhiteSmoke() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.WhiteSmoke)
		End Get
	End Property

	public readonly Property Window() As Color
		<Description("A system-defined color.")> _
		Get
			' Window, WindowFrame and WindowText are system colors; their components come from the
			' system settings, so tests should not expect fixed numbers for them.
			Return new Color(KnownColor.Window)
		End Get
	End Property

	public readonly Property WindowFrame() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.WindowFrame)
		End Get
	End Property

	public readonly Property WindowText() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.WindowText)
		End Get
	End Property

	public readonly Property Yellow() As Color
		<Description("A system-defined color.")> _
		Get
			' Yellow is opaque red plus green, &HFFFFFF00, read as -256.
			Return new Color(KnownColor.Yellow)
		End Get
	End Property

	public readonly Property YellowGreen() As Color
		<Description("A system-defined color.")> _
		Get
			Return new Color(KnownColor.YellowGreen)
		End Get
	End Property

End Class
