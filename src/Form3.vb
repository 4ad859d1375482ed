''' <summary>
''' On load, shows this computer's host name, the user running the program and the MAC address that
''' Form1.getMacAddress returns.
''' </summary>
Public Class Form3

    Private Sub Form3_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        LabelComputer.Text = "Computer: " & System.Net.Dns.GetHostName
        LabelUser.Text = "User: " & Environment.UserName
        LabelMac.Text = "MAC Address: " & Form1.getMacAddress()
    End Sub
End Class
