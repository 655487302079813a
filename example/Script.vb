''' <summary>
''' Stands in for the scripting host: it creates the start object by name, builds a form from it,
''' stores event code as strings, and runs each code string that DoEvents hands back by calling
''' the handler of that name below.
''' </summary>
Public Class Script

    Private Kix As Object
    Private Form As Object
    Private Name As Object
    Private Greeting As Object

    Public Shared Sub Main()
        Call New Script().Run()
    End Sub

    Private Sub Run()
        Kix = CreateObject("Kixforms.System")
        Form = Kix.Form()
        Form.Text = "Kixforms example"
        Form.Width = 320
        Form.Height = 160

        Name = Kix.TextBox()
        Name.Left = 10
        Name.Top = 10
        Name.Width = 200
        Name.Text = "World"

        Greeting = Kix.Label()
        Greeting.Left = 10
        Greeting.Top = 45
        Greeting.Width = 280

        Dim hello As Object = Kix.Button()
        hello.Text = "Hello"
        hello.Left = 10
        hello.Top = 80
        hello.Click = "OnHello"

        Dim quit As Object = Kix.Button()
        quit.Text = "Close"
        quit.Left = 100
        quit.Top = 80
        quit.Click = "OnClose"

        Form.Controls.Add(Name)
        Form.Controls.Add(Greeting)
        Form.Controls.Add(hello)
        Form.Controls.Add(quit)
        Form.Show()

        While Form.Visible
            Dim code As String = Form.DoEvents()
            If code <> "" Then CallByName(Me, code, CallType.Method)
        End While
    End Sub

    Public Sub OnHello()
        Greeting.Text = "Hello, " & Name.Text
    End Sub

    Public Sub OnClose()
        Form.Close()
    End Sub

End Class
