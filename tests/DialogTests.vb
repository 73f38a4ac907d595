''' <summary>
''' Checks that a right-click on the banner opens Dialog1 on Form1's current scroll settings, and
''' that only OK writes changes back. RightClickThen arms a timer and then raises the click through
''' ClickBanner. The timer's work then drives the dialog's controls from the message loop.
''' </summary>
Public Class DialogTests

    ' Right-clicks the banner, as Form1 is wired to take it, and works the dialog that opens.
    Friend Shared Sub RightClickThen(ByVal work As Action)
        ' The timer is armed before the click, so the work still runs even if the click does not
        ' return until the dialog closes.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   work()
                               End Sub
        timer.Start()
        ClickBanner(MouseButtons.Right)
    End Sub

    Friend Shared Sub ClickBanner(ByVal button As MouseButtons)
        ' OnMouseClick is protected, so reflection raises it on PictureBox1 as a single click at
        ' (300, 20).
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form1.PictureBox1, {New MouseEventArgs(button, 1, 300, 20, 0)})
    End Sub

    <Fact>
    Public Sub SettingsApplyOnOkOnly()
        Form1.Show()
        Try
            Dim shown As Decimal() = Nothing
            RightClickThen(Sub()
                               shown = {Dialog1.NumericUpDown1.Value, Dialog1.NumericUpDown2.Value}
                               Dialog1.NumericUpDown1.Value = 9
                               Dialog1.NumericUpDown2.Text = "0"
                               Dialog1.OK_Button.PerformClick()
                           End Sub)
            Assert.Equal({4D, 2D}, shown)
            Assert.Equal({9, 1}, {Form1.WebPageScrollSpeed, Form1.WebPageScrollNumMax})

            RightClickThen(Sub()
                               shown = {Dialog1.NumericUpDown1.Value, Dialog1.NumericUpDown2.Value}
                               Dialog1.NumericUpDown1.Value = 5
                               Dialog1.Cancel_Button.PerformClick()
                           End Sub)
            ' The dialog reopens on what OK stored.
            Assert.Equal({9D, 1D}, shown)
            Assert.Equal({9, 1}, {Form1.WebPageScrollSpeed, Form1.WebPageScrollNumMax})
        Finally
            Form1.Close()
        End Try
    End Sub
End Class
