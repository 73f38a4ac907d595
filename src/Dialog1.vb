''' <summary>
''' Edits Form1's scroll speed and scroll maximum through two spinners. Load fills them from Form1,
''' OK copies both back and closes with an OK result, and Cancel closes without touching Form1.
''' </summary>
Public Class Dialog1

    Private Sub Dialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Opens on the values the banner uses now.
        NumericUpDown1.Value = Form1.WebPageScrollSpeed
        NumericUpDown2.Value = Form1.WebPageScrollNumMax
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Form1 takes the new settings only here, so Cancel leaves both values as they were.
        Form1.WebPageScrollSpeed = CInt(NumericUpDown1.Value)
        Form1.WebPageScrollNumMax = CInt(NumericUpDown2.Value)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
