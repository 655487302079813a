' NotifyIcon.OnMouseUp queues one of these with Sender set to the icon. PreProcess stores it on
' the sending Control or NotifyIcon for the script to read.
Imports System.Runtime.InteropServices

<ComVisible(False)> _
    Public Class MouseUpEventArgs

        Inherits MouseEventArgs

        ''' <exclude/>
        Public Sub New()
            MyBase.New()

        End Sub

        <ComVisible(False)> _
        Public Overrides Function PreProcess() As Boolean
            ' Other sender types, or Nothing, reach End Function and return False.
            If Not Sender Is Nothing Then
                If TypeOf Sender Is Control Then
                    DirectCast(Sender, Control).MouseUpEventArgs = Me
                    Return True
                End If

                If TypeOf Sender Is NotifyIcon Then
                    DirectCast(Sender, NotifyIcon).MouseUpEventArgs = Me
                    Return True
                End If


            End If
        End Function

    End Class
