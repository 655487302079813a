' Holds a text/value pair for a list control, where each of the two falls back to the other when
' unset, plus a foreground color. The constructor stores only the arguments that are not Nothing,
' and each setter calls OnExit with Nothing after storing its value.
Option Strict Off
Option Explicit On 
Imports Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.ComponentModel

<ProgId(""), ClassInterface(ClassInterfaceType.AutoDual), Guid("8091213A-F063-4c68-8539-2FE333B6C085"), Description("Represents a data item in a data-bound list control.")> Public Class ListItem

    Private m_Value As Object = Nothing
    Private m_Text As String = Nothing
    Private m_ForeColor As Global.System.Drawing.Color = Global.System.Drawing.Color.Empty
    
    ''' <summary>
    ''' Both arguments are optional: New ListItem("Red") gives Text and Value both "Red", while New
    ''' ListItem(Nothing, 5) gives Value 5 and Text "5".
    ''' </summary>
    Sub New(Optional ByVal text As String = Nothing, Optional ByVal value As Object = Nothing)
        MyBase.New()
        m_Value = Nothing
        m_Text = Nothing
        m_ForeColor = Global.System.Drawing.Color.Empty
        If Not text Is Nothing Then
            m_Text = text
        End If
        If Not value Is Nothing Then
            m_Value = value
        End If
    End Sub

    <ComVisible(False)> Function Attach(ByVal ListItem As Object) As Object

    End Function

    <ComVisible(False)> Function Detach() As Object

    End Function

    Property ForeColor() As Color
        <Description("Gets or sets the ForeColor associated with the ListItem.")> Get
            ' Returns a new wrapper on each read, built from the stored System.Drawing color,
            ' which stays Color.Empty until it is set.
            Return New Color(m_ForeColor)
        End Get
        Set(ByVal value As Color)
            m_ForeColor = value.Detach
            Call OnExit(Nothing)
        End Set
    End Property

    Property Value() As Object
        <Description("Gets or sets the value associated with the ListItem.")> Get
            ' The order matters: an explicit value wins, then the text, and with neither set the
            ' result is an empty string rather than Nothing.
            If Not m_Value Is Nothing Then
                Return m_Value
            ElseIf Not m_Text Is Nothing Then
                Return m_Text
            End If
            Return ""
        End Get
        Set(ByVal value As Object)
            m_Value = value
            Call OnExit(Nothing)
        End Set
    End Property

    Property Text() As String
        <Description("Gets or sets the text displayed in a list control for the item represented by the ListItem.")> Get
            If Not m_Text Is Nothing Then
                Return m_Text
            ElseIf Not m_Value Is Nothing Then
                ' Option Strict Off lets the stored object convert to String here, so a value of 5
                ' reads back as "5".
                Return m_Value
            End If
            Return ""
        End Get
        Set(ByVal value As String)
            m_Text = value
            Call OnExit(Nothing)
        End Set
    End Property

    Overloads Overrides Function ToString() As String
        ToString = Text
    End Function

End Class
