' Wraps a Windows numeric up-down control. The wrapper holds a NumericUpDownEx, the inner control
' holds a reference back to the wrapper, and the UpDownBase base is attached to that same inner
' control. Property reads and writes pass straight through to the inner control, and each setter
' then calls OnExit. When the inner control raises ValueChanged, the wrapper turns it into a
' queued message carrying the text stored in its own ValueChanged property.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Imports RTNumericUpDown = System.Windows.Forms.NumericUpDown

<Guid("23D1A0B9-46E7-4a66-AF09-B49E58E35132"),
	ClassInterface(ClassInterfaceType.AutoDual),
	ProgIdAttribute(""),
	Description("Represents a Windows up-down control that displays numeric values.")> _
Public Class NumericUpDown
	Inherits UpDownBase


	''' <summary>
	''' Declared WithEvents so that assigning this field in Attach hooks OnOnValueChanged to the new
	''' instance and unhooks any earlier one.
	''' </summary>
	Private WithEvents m_NumericUpDown As NumericUpDownEx
	Private m_ValueChanged As String = ""

	Public Sub New()
		Attach(New NumericUpDownEx)
	End Sub

	Public Sub New(ByVal NumericUpDown As NumericUpDownEx)
		Attach(NumericUpDown)
	End Sub

	<ComVisible(False)> _
	Overloads Function Attach(ByVal NumericUpDown As NumericUpDownEx) As Object
		m_NumericUpDown = NumericUpDown
		' The inner control is linked back to this wrapper before it is handed to the base class,
		' so both directions are in place by the time MyBase.Attach runs.
		m_NumericUpDown.Attach(Me)
		MyBase.Attach(m_NumericUpDown)
		Return Nothing
	End Function

	<Description("Gets or sets the number of decimal places to display in the up-down control.")> _
	Public Property DecimalPlaces() As Integer
		Get
			Return m_NumericUpDown.DecimalPlaces
		End Get
		Set(ByVal NewValue As Integer)
			' The new value is written first, so OnExit runs against the updated control; the
			' other setters below keep the same order.
			m_NumericUpDown.DecimalPlaces = NewValue
			OnExit(Nothing)
		End Set
	End Property

	<Description("Gets or sets the value to increment or decrement the up-down control when the up or down buttons are clicked.")> _
	Public Property Increment() As Decimal
		Get
			Return m_NumericUpDown.Increment
		End Get
		Set(ByVal NewValue As Decimal)
			m_NumericUpDown.Increment = NewValue
			OnExit(Nothing)
		End Set
	End Property

	<Description("Gets or sets the maximum value for the up-down control.")> _
	Public Property Maximum() As Decimal
		Get
			Return m_NumericUpDown.Maximum
		End Get
		Set(ByVal NewValue As Decimal)
			m_NumericUpDown.Maximum = NewValue
			OnExit(Nothing)
		End Set
	End Property

	<Description("Gets or sets the minimum allowed value for the up-down control.")> _
	Public Property Minimum() As Decimal
		Get
			Return m_NumericUpDown.Minimum
		End Get
		Set(ByVal NewValue As Decimal)
			m_NumericUpDown.Minimum = NewValue
			OnExit(Nothing)
		End Set
	End Property

	<Description("Gets or sets the value assigned to the up-down control.")> _
	Public Property Value() As Decimal
		Get
			Return m_NumericUpDown.Value
		End Get
		Set(ByVal NewValue As Decimal)
			m_NumericUpDown.Value = NewValue
			OnExit(Nothing)
		End Set
	End Property

	<Description("")> _
	Public Property ValueChanged() As String
		Get
			Return m_ValueChanged
		End Get
		Set(ByVal NewValue As String)
			' The empty string, which is the initial value, switches the message off; any other
			' text becomes the EventString of each message queued on a value change.
			m_ValueChanged = NewValue
		End Set
	End Property

	<ComVisible(False)> _
	Sub OnOnValueChanged(ByVal sender As Object, ByVal e As Global.System.EventArgs) Handles m_NumericUpDown.ValueChanged
		' While no text has been set, value changes on the inner control are passed over and
		' nothing reaches MessageQueue.
		If m_ValueChanged.Length <> 0 Then
			Dim EventArgs As New EventArgs()
			EventArgs.Sender = Me
			EventArgs.EventString = m_ValueChanged
			MessageQueue.Add(EventArgs)
		End If
	End Sub

End Class

<ComVisible(False)> _
Public Class NumericUpDownEx
	Inherits RTNumericUpDown
	Implements IConnect
	Private m_Object As Object

	''' <summary>
	''' Stores the owner given by the wrapper. Detach hands back this stored owner rather than the
	''' control itself, which is the reverse of the wrapper's own link.
	''' </summary>
	Public Function Attach(ByVal value As Object) As Object Implements IConnect.Attach
		m_Object = value
		Return Nothing
	End Function

	Public Function Detach() As Object Implements IConnect.Detach
		Return m_Object
	End Function

End Class
