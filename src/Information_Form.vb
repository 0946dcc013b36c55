Public Class Information_Form

    'Shows the figures that Form1's timer publishes.
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        TextBox1.Text = Form1.widthVar
        TextBox2.Text = Form1.heightVar
    End Sub

End Class
