' Collects the Win32 declarations and conversion helpers that the wrapper classes share, plus the
' IConnect contract that lets one wrapper hand its native .NET object to another. ParseDataSource
' and ParseImage inspect the runtime type of a native object and return the matching Kixforms
' wrapper.
Imports System.Runtime.InteropServices

Namespace Global
Friend Module [Global]


#Region "Windows Constants"

    ''' <summary>
    ''' WM_USER is the base from which private window message numbers are counted; WM_SETREDRAW
    ''' switches a window's repainting on or off when sent through SendMessage.
    ''' </summary>
    Public Const WM_USER = &H400
    Public Const WM_SETREDRAW = 11

#End Region

#Region "Windows API"

    Public Declare Function WaitMessage Lib "user32" () As Integer
    Public Declare Function UserGetKeyState Lib "User32" Alias "GetKeyState" (ByVal nVirtKey As Integer) As Short
    Public Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer) As Integer
    Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
    Public Declare Auto Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Boolean

#End Region


    ''' <summary>
    ''' Attach stores a native object inside a wrapper and Detach returns it; this is how wrappers
    ''' such as Image and Icon exchange the objects they hold.
    ''' </summary>
    Public Interface IConnect
        Function Attach(ByVal Item As Object) As Object
        Function Detach() As Object
    End Interface


    <ComVisible(False)> _
    Public Function ParseDataSource(ByVal obj As Object) As Object

        If Not obj Is Nothing Then

            If TypeOf obj Is Global.System.Data.DataView Then
                Return New Kixforms.DataView(CType(obj, Global.System.Data.DataView))
            ElseIf TypeOf obj Is Global.System.Data.DataTable Then
                Return New Kixforms.DataTable(CType(obj, Global.System.Data.DataTable))
            ElseIf TypeOf obj Is Global.System.Data.DataSet Then
                Return New Kixforms.DataSet(CType(obj, Global.System.Data.DataSet))
            ElseIf TypeOf obj Is Global.System.Collections.ArrayList Then
                Return New Kixforms.ArrayList(CType(obj, Global.System.Collections.ArrayList))
            End If

        End If

        Return Nothing

    End Function

    <ComVisible(False)> _
    Public Function ParseImage(ByVal image As Global.System.Drawing.Image) As Kixforms.Image

        If Not image Is Nothing Then
            ' Bitmap is tested first because it derives from Image; every other Image subtype, a
            ' Metafile for example, falls back to the plain Image wrapper.
            If TypeOf image Is Global.System.Drawing.Bitmap Then
                Return New Kixforms.Bitmap(CType(image, Global.System.Drawing.Bitmap))
            Else
                Return New Kixforms.Image(image)
            End If
        End If

        Return Nothing

    End Function

End Module
End Namespace
