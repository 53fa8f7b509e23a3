''' <summary>
''' About dialog: on load it sets its caption, product name, version line and button text from the
''' program's text variables, and the button closes it.
''' </summary>
Public Class InfoFrm

    Private Sub InfoFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = txtMenuInfo
        Label1.Text = "DAS NT 3"
        Label2.Text = txtVersion & " " & txtVersionsNummer
        OK_Button.Text = txtOK
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.Close()
    End Sub
End Class
