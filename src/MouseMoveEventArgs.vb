' NotifyIcon.OnMouseMove queues one of these with Sender set to the icon. PreProcess stores it on
' the sending Control or NotifyIcon, where the script reads the move data.
Imports System.Runtime.InteropServices

<ComVisible(False)> _
    Public Class MouseMoveEventArgs

        Inherits MouseEventArgs

        ''' <exclude/>
        Public Sub New()
            MyBase.New()

        End Sub

        <ComVisible(False)> _
        Public Overrides Function PreProcess() As Boolean
            ' With no sender or an unmatched type, execution falls to End Function, returning
            ' False.
            If Not Sender Is Nothing Then
                If TypeOf Sender Is Control Then
                    DirectCast(Sender, Control).MouseMoveEventArgs = Me
                    Return True
                End If

                If TypeOf Sender Is NotifyIcon Then
                    DirectCast(Sender, NotifyIcon).MouseMoveEventArgs = Me
                    Return True
                End If
            End If
        End Function

    End Class
