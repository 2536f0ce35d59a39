''' <summary>
''' Lets the user pick an RGB color by typing three values. Each edit to any of the three boxes
''' re-checks all of them and, only when every one is numeric and within 0 to 255, paints the
''' preview button in that color. A click on the button runs the same checks, then copies the values
''' into the main form's color fields and calls its ConfigureBC.
''' </summary>
Public Class frmColorPicker


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TLabel4.Text = "Use a USB keyboard to enter a number in the text boxes above for the RGB values. Acceptable values are 0-255. The button on the left will change color to match the entered values"
    End Sub

    Private Sub txtR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtR.TextChanged, txtB.TextChanged, txtG.TextChanged
        ' The box just edited is checked first. The full check below still requires all three
        ' boxes to be valid, so one valid edit alone changes nothing.
        If IsNumeric(CType(sender, TextBox).Text) = True Then
            If CType(CType(sender, TextBox).Text, Double) < 0 Then Exit Sub
            If CType(CType(sender, TextBox).Text, Double) > 255 Then Exit Sub
            If IsNumeric(txtR.Text) = True Then
                If IsNumeric(txtG.Text) = False Then Exit Sub
                If IsNumeric(txtB.Text) = False Then Exit Sub
                If CType(txtR.Text, Double) < 0 OrElse CType(txtR.Text, Double) > 255 Then Exit Sub
                If CType(txtG.Text, Double) < 0 OrElse CType(txtG.Text, Double) > 255 Then Exit Sub
                If CType(txtB.Text, Double) < 0 OrElse CType(txtB.Text, Double) > 255 Then Exit Sub
                ' Setting all four gradient stops to one color gives a flat fill. Fractions pass
                ' the Double range check and are then rounded by the Integer conversion, so
                ' "200.6" becomes 201.
                TVistaButton1.GradientBackground.Color1 = Drawing.Color.FromArgb(CType(txtR.Text, Integer), CType(txtG.Text, Integer), CType(txtB.Text, Integer))
                TVistaButton1.GradientBackground.Color2 = Drawing.Color.FromArgb(CType(txtR.Text, Integer), CType(txtG.Text, Integer), CType(txtB.Text, Integer))
                TVistaButton1.GradientBackground.Color3 = Drawing.Color.FromArgb(CType(txtR.Text, Integer), CType(txtG.Text, Integer), CType(txtB.Text, Integer))
                TVistaButton1.GradientBackground.Color4 = Drawing.Color.FromArgb(CType(txtR.Text, Integer), CType(txtG.Text, Integer), CType(txtB.Text, Integer))
            End If

        End If
    End Sub

    Private Sub TVistaButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TVistaButton1.Click
        ' Each box must hold numeric text from 0 to 255 here. As with the preview, nothing
        ' changes otherwise.
        If IsNumeric(txtR.Text) = False OrElse IsNumeric(txtG.Text) = False OrElse IsNumeric(txtB.Text) = False Then Exit Sub
        If CType(txtR.Text, Double) < 0 OrElse CType(txtR.Text, Double) > 255 Then Exit Sub
        If CType(txtG.Text, Double) < 0 OrElse CType(txtG.Text, Double) > 255 Then Exit Sub
        If CType(txtB.Text, Double) < 0 OrElse CType(txtB.Text, Double) > 255 Then Exit Sub
        ' The three fields are set before ConfigureBC is called, so it runs with the new color
        ' already stored.
        frmMain.ColorR = CType(txtR.Text, Integer)
        frmMain.ColorG = CType(txtG.Text, Integer)
        frmMain.ColorB = CType(txtB.Text, Integer)
        frmMain.ConfigureBC(frmMain)
    End Sub
End Class
