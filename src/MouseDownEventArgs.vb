' NotifyIcon.OnMouseDown queues one of these with Sender set to the icon. PreProcess publishes it
' on the sending Control or NotifyIcon so the script can read the press.
Imports System.Runtime.InteropServices

<ComVisible(False)> _
    Public Class MouseDownEventArgs

        Inherits MouseEventArgs

        ''' <exclude/>
        Public Sub New()
            MyBase.New()

        End Sub

        <ComVisible(False)> _
        Public Overrides Function PreProcess() As Boolean

            ' Any other sender, or none, reaches End Function and yields False.
            If Not Sender Is Nothing Then

                If TypeOf Sender Is Control Then
                    DirectCast(Sender, Control).MouseDownEventArgs = Me
                    Return True
                End If

                If TypeOf Sender Is NotifyIcon Then
                    DirectCast(Sender, NotifyIcon).MouseDownEventArgs = Me
                    Return True
                End If


            End If
        End Function

    End Class
