Imports Newtonsoft.Json.Linq
Public Class Form2

    ''' <summary>
    ''' Logs in with the e-mail and password and opens Form1. Form1.Tag carries the restaurant's rid,
    ''' or "ERROR" when the server refuses the login or cannot be reached.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim answer As JObject = JObject.Parse(Form1.Send_to_Server(My.Settings.Domain & "/login_api", "&email=" & Uri.EscapeDataString(TextBox1.Text) & "&password=" & Uri.EscapeDataString(TextBox2.Text)))
            If answer("response") = "OK" Then
                Form1.Tag = answer("rid").ToString
            Else
                Form1.Tag = "ERROR"
            End If
        Catch ex As Exception
            Form1.Tag = "ERROR"
        End Try
        Form1.Show()
    End Sub
End Class
