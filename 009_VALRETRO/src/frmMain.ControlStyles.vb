' Applies a fixed visual theme to a form's controls at run time. ConfigureBC rebuilds the shared
' _ControlList and hands the container to GetChildren. It then walks the list once, setting
' colors, fonts and buffering flags according to each control's type, its Tag and, for touch
' lists, its Name. After the loop it styles the two message boxes and the result list directly.
' Button, panel and list fills come from the shared ColorR, ColorG and ColorB fields, so those
' must hold the wanted values before the call.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Sub ConfigureBC(ByVal container As System.Windows.Forms.Control)
        ' The list is recreated empty on every call, so only controls that GetChildren adds during
        ' this call are styled.
        _ControlList = New List(Of System.Windows.Forms.Control)
        GetChildren(container)

        ' The type tests are separate If blocks rather than ElseIf, so a control that passes more
        ' than one test receives each matching block in order, and a later block's values, such as
        ' BackColor, overwrite earlier ones. An empty list runs no iterations, and only the fixed
        ' styling after the loop happens.
        For i = 0 To _ControlList.Count - 1
            If TypeOf (_ControlList.Item(i)) Is EvreRex.ToolBar.TabControl Then
                ' Only Color1, Color2 and Color4 of the tab control gradient are set; Color3 keeps
                ' whatever value the control already had.
                CType(_ControlList.Item(i), EvreRex.ToolBar.TabControl).GradientBackground.Color1 = Color.FromArgb(147, 176, 201)
                CType(_ControlList.Item(i), EvreRex.ToolBar.TabControl).GradientBackground.Color2 = Color.FromArgb(68, 98, 123)
                CType(_ControlList.Item(i), EvreRex.ToolBar.TabControl).GradientBackground.Color4 = Color.FromArgb(36, 36, 36)
                CType(_ControlList.Item(i), EvreRex.ToolBar.TabControl).ActiveTabColors.Color1 = Color.FromArgb(152, 186, 229)
                CType(_ControlList.Item(i), EvreRex.ToolBar.TabControl).ActiveTabColors.Color4 = Color.DimGray
            End If
            If TypeOf (_ControlList.Item(i)) Is EvreRex.ToolBar.TabPage Then
                ' Selected and unselected titles use the same 16-point regular font, so selection
                ' shows only through the title color: white normally, black when selected.
                CType(_ControlList.Item(i), EvreRex.ToolBar.TabPage).TitleFont = New System.Drawing.Font(FontFamily.GenericSansSerif, 16, FontStyle.Regular)
                CType(_ControlList.Item(i), EvreRex.ToolBar.TabPage).TitleColor = System.Drawing.Color.White
                CType(_ControlList.Item(i), EvreRex.ToolBar.TabPage).TitleFontSelected = New System.Drawing.Font(FontFamily.GenericSansSerif, 16, FontStyle.Regular)
                CType(_ControlList.Item(i), EvreRex.ToolBar.TabPage).TitleColorSelected = System.Drawing.Color.Black
                CType(_ControlList.Item(i), EvreRex.ToolBar.TabPage).TitleAlignment = EvreRex.Common.Layout.Alignment.MiddleCenter
                CType(_ControlList.Item(i), EvreRex.ToolBar.TabPage).BackColor = System.Drawing.Color.White
            End If
            If TypeOf (_ControlList.Item(i)) Is EvreRex.TransparentControls.TVistaButton Then
                ' Every button gets the 16-point font whatever its Tag; only the fill colors
                ' depend on the Tag.
                CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Regular)
                ' A button whose Tag is the alarm string is filled solid red in its normal,
                ' pressed and focused states, so pressing or focusing it does not change its fill.
                If _ControlList.Item(i).Tag Is "alarm" Then
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackground.Color1 = Color.Red
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackground.Color2 = Color.Red
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackground.Color3 = Color.Red
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackground.Color4 = Color.Red
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundPressed.Color1 = Color.Red
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundPressed.Color2 = Color.Red
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundPressed.Color3 = Color.Red
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundPressed.Color4 = Color.Red
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundFocused.Color1 = Color.Red
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundFocused.Color2 = Color.Red
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundFocused.Color3 = Color.Red
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundFocused.Color4 = Color.Red
                Else
                    ' Other buttons use the shared RGB color for their normal and focused fills
                    ' and LightSteelBlue when pressed. Color.FromArgb with three components yields
                    ' a fully opaque color and throws ArgumentException if any component lies
                    ' outside 0 to 255. For example, 70, 130, 180 gives the same opaque blue in
                    ' all eight slots.
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackground.Color1 = Color.FromArgb(ColorR, ColorG, ColorB)
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackground.Color2 = Color.FromArgb(ColorR, ColorG, ColorB)
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackground.Color3 = Color.FromArgb(ColorR, ColorG, ColorB)
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackground.Color4 = Color.FromArgb(ColorR, ColorG, ColorB)
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundPressed.Color1 = Color.LightSteelBlue
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundPressed.Color2 = Color.LightSteelBlue
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundPressed.Color3 = Color.LightSteelBlue
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundPressed.Color4 = Color.LightSteelBlue
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundFocused.Color1 = Color.FromArgb(ColorR, ColorG, ColorB)
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundFocused.Color2 = Color.FromArgb(ColorR, ColorG, ColorB)
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundFocused.Color3 = Color.FromArgb(ColorR, ColorG, ColorB)
                    CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).GradientBackgroundFocused.Color4 = Color.FromArgb(ColorR, ColorG, ColorB)
                End If


                ' Borders stay black in every state, and white text is used for both alarm and
                ' normal buttons.
                CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).BorderColor = Color.Black
                CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).BorderColorFocused = Color.Black
                CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).BorderColorPressed = Color.Black
                CType(_ControlList.Item(i), EvreRex.TransparentControls.TVistaButton).ForeColor = Color.White
                ' This cast succeeds only if TVistaButton is a DoubleBufferingControl; otherwise
                ' CType throws InvalidCastException for the first button reached.
                CType(_ControlList.Item(i), EvreRex.Common.DoubleBufferingControl).CacheControlBuffer = False
                CType(_ControlList.Item(i), EvreRex.Common.DoubleBufferingControl).CacheForeground = False
            End If
            ' Only TPanelVista controls tagged touchlist are restyled, with the shared RGB fill, a
            ' radius of 15 and a 1-pixel black border. And evaluates both operands, so the Tag is
            ' read even for controls of other types.
            If TypeOf (_ControlList.Item(i)) Is EvreRex.TransparentControls.TPanelVista And _ControlList.Item(i).Tag Is "touchlist" Then
                CType(_ControlList.Item(i), EvreRex.TransparentControls.TPanelVista).GradientBackground.Color1 = Color.FromArgb(ColorR, ColorG, ColorB)
                CType(_ControlList.Item(i), EvreRex.TransparentControls.TPanelVista).GradientBackground.Color2 = Color.FromArgb(ColorR, ColorG, ColorB)
                CType(_ControlList.Item(i), EvreRex.TransparentControls.TPanelVista).GradientBackground.Color3 = Color.FromArgb(ColorR, ColorG, ColorB)
                CType(_ControlList.Item(i), EvreRex.TransparentControls.TPanelVista).GradientBackground.Color4 = Color.FromArgb(ColorR, ColorG, ColorB)
                CType(_ControlList.Item(i), EvreRex.TransparentControls.TPanelVista).Radius = 15
                CType(_ControlList.Item(i), EvreRex.TransparentControls.TPanelVista).BorderColor = Color.Black
                CType(_ControlList.Item(i), EvreRex.TransparentControls.TPanelVista).BorderWidth = 1
            End If
            If TypeOf (_ControlList.Item(i)) Is EvreRex.TouchList.TouchList Then
                ' InStr returns the 1-based position of the text, or 0 when it is absent, and
                ' CompareMethod.Text makes the match case-insensitive. A list named
                ' pnlA.ListControl gives 5 and is skipped, while one named lstItems gives 0 and is
                ' styled.
                If InStr(_ControlList.Item(i).Name, ".ListControl", CompareMethod.Text) = 0 Then
                    ' Gradient use is turned off and BackColor is set from the shared RGB values,
                    ' while the cursor gets a flat LightSteelBlue fill in all four slots.
                    CType(_ControlList.Item(i), EvreRex.TouchList.TouchList).UseGradientBackground = False
                    CType(_ControlList.Item(i), EvreRex.TouchList.TouchList).BackColor = Color.FromArgb(ColorR, ColorG, ColorB)
                    CType(_ControlList.Item(i), EvreRex.TouchList.TouchList).CursorGradientBackground.Color1 = Color.LightSteelBlue
                    CType(_ControlList.Item(i), EvreRex.TouchList.TouchList).CursorGradientBackground.Color2 = Color.LightSteelBlue
                    CType(_ControlList.Item(i), EvreRex.TouchList.TouchList).CursorGradientBackground.Color3 = Color.LightSteelBlue
                    CType(_ControlList.Item(i), EvreRex.TouchList.TouchList).CursorGradientBackground.Color4 = Color.LightSteelBlue
                    CType(_ControlList.Item(i), EvreRex.TouchList.TouchList).SeparatorColor = Color.Black
                    CType(_ControlList.Item(i), EvreRex.TouchList.TouchList).CursorRadius = 10
                    CType(_ControlList.Item(i), EvreRex.TouchList.TouchList).ScrollBarWidth = 15
                    ' As with buttons, this cast requires TouchList to be a
                    ' DoubleBufferingControl.
                    CType(_ControlList.Item(i), EvreRex.Common.DoubleBufferingControl).CacheControlBuffer = False
                    CType(_ControlList.Item(i), EvreRex.Common.DoubleBufferingControl).CacheForeground = False
                End If
            End If

            If TypeOf (_ControlList.Item(i)) Is EvreRex.TransparentControls.TPanel Then
                ' Because this block runs after the others, its white BackColor wins for any
                ' TPanel that an earlier block also gave a BackColor.
                CType(_ControlList.Item(i), EvreRex.TransparentControls.TPanel).BackColor = Color.White
            End If
            If TypeOf (_ControlList.Item(i)) Is EvreRex.RoundTextBox.RoundTextBox Then
                CType(_ControlList.Item(i), EvreRex.RoundTextBox.RoundTextBox).ShadowText = ""
            End If
            If TypeOf (_ControlList.Item(i)) Is EvreRex.TransparentControls.TLabel Then
                ' Labels only have their caching flags turned off; their colors and fonts are left
                ' as designed.
                CType(_ControlList.Item(i), EvreRex.Common.DoubleBufferingControl).CacheControlBuffer = False
                CType(_ControlList.Item(i), EvreRex.Common.DoubleBufferingControl).CacheForeground = False
            End If
        Next

        ' The two message boxes are configured on every call, whatever the loop found.
        msgPrimeDrain.TitleFont = New Font(FontFamily.GenericSansSerif, 24, FontStyle.Regular)
        msgPrimeDrain.Font = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Regular)
        msgPrimeDrain.FontButtons = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Regular)
        ' The single button caption is read from Globals.CurrentLanguage at call time. The
        ' language must therefore be loaded before ConfigureBC runs, and a later language change
        ' is not shown until it is called again.
        msgPrimeDrain.Buttons = New String() {Globals.CurrentLanguage.strDone}
        msgPrimeDrain.AutoSize = False
        ' Both gradient ends and the background are SteelBlue, giving a flat fill, and all four
        ' button color slots are LightSteelBlue.
        msgPrimeDrain.Theme = EvreRex.MessageBox.Theme.Custom
        msgPrimeDrain.ThemeColors.BackColor = System.Drawing.Color.SteelBlue
        msgPrimeDrain.ThemeColors.BorderColor = System.Drawing.Color.Black
        msgPrimeDrain.ThemeColors.GradientFillFromColor = System.Drawing.Color.SteelBlue
        msgPrimeDrain.ThemeColors.GradientFillToColor = System.Drawing.Color.SteelBlue
        msgPrimeDrain.ThemeColors.ButtonColorNormal.Color1 = Color.LightSteelBlue
        msgPrimeDrain.ThemeColors.ButtonColorNormal.Color2 = Color.LightSteelBlue
        msgPrimeDrain.ThemeColors.ButtonColorNormal.Color3 = Color.LightSteelBlue
        msgPrimeDrain.ThemeColors.ButtonColorNormal.Color4 = Color.LightSteelBlue

        msgPrimeDrain.Size = New Size(600, 300)
        msgPrimeDrain.Opacity = 100

        ' The error box uses a smaller 10-point title and body with a bold 16-point button font
        ' and a 600 by 280 size; its buttons and theme colors are not set here.
        msgError.TitleFont = New Font(FontFamily.GenericSansSerif, 10, FontStyle.Regular)
        msgError.Font = New Font(FontFamily.GenericSansSerif, 10, FontStyle.Regular)
        msgError.FontButtons = New Font(FontFamily.GenericSansSerif, 16, FontStyle.Bold)
        msgError.Opacity = 90
        msgError.AutoSize = False

        msgError.Size = New Size(600, 280)

        ' This is set after the loop, so for this list these transparent cursor colors replace any
        ' LightSteelBlue cursor the loop may have assigned.
        lstAsResults1.CursorGradientBackground.Color1 = Color.Transparent
        lstAsResults1.CursorGradientBackground.Color2 = Color.Transparent
        lstAsResults1.CursorGradientBackground.Color3 = Color.Transparent
        lstAsResults1.CursorGradientBackground.Color4 = Color.Transparent

    End Sub

End Class
