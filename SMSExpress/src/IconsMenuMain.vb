' Owner-draws classic Windows Forms MenuItem menus. The Measure methods size an item from its
' text, and the Draw methods paint it. Both read the shared font and colour fields, so measured
' and painted sizes agree. MeasureItems and DrawItems handle both top-level and drop-down items,
' branching on whether the item's parent is its MainMenu, while measureMenuBarItem and
' drawMenuBarItem treat every item as a bar entry. Drop-down items get a 20-pixel side-bar column
' for an optional icon, text at x+25 and a tab-separated shortcut from GetRealText. An item whose
' display text is "-" is sized and painted as a thin separator.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Module IconsMenuMain

    'If you want you can Add this options to the project settings file
    Dim colorTrans As System.Drawing.ColorTranslator

    Public SideBarColor As System.Drawing.Color = Color.LightGray
    ''' <summary>
    ''' RGB packs the channels as a Win32 COLORREF, which FromWin32 decodes back into a Color.
    ''' </summary>
    Public MenuBackColor As System.Drawing.Color = ColorTranslator.FromWin32(RGB(255, 251, 247))
    Public MenuSeperaterWidth As Integer = 1
    ''' <summary>
    ''' Color is a structure, so this copies SideBarColor's value when the module starts; changing
    ''' SideBarColor later does not change the separator colour.
    ''' </summary>
    Public MenuSeperaterColor As System.Drawing.Color = SideBarColor
    'Linear Gradient Selected Menu
    Public SelectedGradientLeft As System.Drawing.Color = Color.FromArgb(255, 193, 210, 238)
    Public SelectedGradientRight As System.Drawing.Color = Color.FromArgb(255, 193, 210, 238)
    ''' <summary>
    ''' Shared by every measure and draw method; measured widths match the drawn text only while
    ''' they all use this same font.
    ''' </summary>
    Dim m_Font As System.Drawing.Font = New Font("Tahoma", 8)

    ''' <summary>
    ''' Width is the measured text plus 25 pixels for the icon column, and top-level items take the
    ''' 25 back; e.g. text measuring 80.4 gives CInt 80 + 25 = 105 in a drop-down and 80 on the bar.
    ''' </summary>
    Public Sub MeasureItems(ByVal EvMeasureItem As System.Windows.Forms.MeasureItemEventArgs, ByVal Mi As System.Windows.Forms.MenuItem)
        Dim sFmt As StringFormat = New StringFormat()
        sFmt.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
        ' The tab that GetRealText puts before the shortcut is laid out with these tab stops, so
        ' the measured width includes the shortcut column.
        sFmt.SetTabStops(60, New Single() {0})
        If GetRealText(Mi) <> "-" Then
            'set the height of the item
            EvMeasureItem.ItemHeight = 23
        Else
            ' Separators are only MenuSeperaterWidth tall, 1 pixel by default, and DrawItems fills
            ' exactly this height.
            EvMeasureItem.ItemHeight = MenuSeperaterWidth
        End If

        'calculte the width
        EvMeasureItem.ItemWidth = _
            CInt(EvMeasureItem.Graphics.MeasureString(GetRealText(Mi), m_Font, 10000, sFmt).Width) + 25

        If Mi.Parent Is Mi.GetMainMenu Then
            'remove the additional width used for icons when the item is not a sub item
            EvMeasureItem.ItemWidth -= 25
        End If
        sFmt.Dispose()
        sFmt = Nothing
    End Sub

    ''' <summary>
    ''' Paints one item; m_Icon is used only for drop-down items. In the top-level part every branch
    ''' assigns Brush before the shared Dispose after the branches, so any added branch must do the
    ''' same.
    ''' </summary>
    Public Sub DrawItems(ByVal EvDrawItems As System.Windows.Forms.DrawItemEventArgs, ByVal Mi As System.Windows.Forms.MenuItem, Optional ByVal m_Icon As System.Drawing.Image = Nothing)
        Dim Brush As Brush

        'if the item is a main item
        If Mi.Parent Is Mi.GetMainMenu Then

            Dim Bounds As Rectangle
            Bounds = EvDrawItems.Bounds
            Dim sFmt As StringFormat

            sFmt = New StringFormat()
            sFmt.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
            ' Selected on a bar item means its drop-down is open. A translucent black fill offset
            ' down-right acts as a shadow under a flat beige box with a dim gray border; both
            ' gradient ends are the same colour.
            If CBool(EvDrawItems.State And DrawItemState.Selected) Then
                Dim textWidth As Integer
                Dim textHeight As Integer
                sFmt.SetTabStops(30, New Single() {0})
                Brush = New System.Drawing.Drawing2D.LinearGradientBrush(EvDrawItems.Bounds, Color.FromArgb(255, 239, 237, 222), Color.FromArgb(255, 239, 237, 222), LinearGradientMode.Horizontal)
                EvDrawItems.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(70, 0, 0, 0)), EvDrawItems.Bounds.X + 2, EvDrawItems.Bounds.Y + 6, EvDrawItems.Bounds.Width + 1, EvDrawItems.Bounds.Height - 6)
                EvDrawItems.Graphics.FillRectangle(Brush, EvDrawItems.Bounds.X + 2, EvDrawItems.Bounds.Y + 2, EvDrawItems.Bounds.Width - 3, EvDrawItems.Bounds.Height)
                EvDrawItems.Graphics.DrawRectangle(New Pen(Color.DimGray), EvDrawItems.Bounds.X + 1, EvDrawItems.Bounds.Y + 1, EvDrawItems.Bounds.Width - 3, EvDrawItems.Bounds.Height)
                ' Centres the text: half the item width minus half the text width, e.g. width 60
                ' and text 40 gives 30 - 20 = 10, then +3 when drawn.
                textWidth = CInt(EvDrawItems.Bounds.Width / 2) - CInt(EvDrawItems.Graphics.MeasureString(Mi.Text, m_Font).Width / 2)
                textHeight = CInt(EvDrawItems.Bounds.Height / 2) - CInt(EvDrawItems.Graphics.MeasureString(Mi.Text, m_Font).Height / 2)
                EvDrawItems.Graphics.DrawString(Mi.Text, m_Font, New SolidBrush(Color.Black), EvDrawItems.Bounds.Left + textWidth + 3, EvDrawItems.Bounds.Top + textHeight, sFmt)
            ElseIf CBool(EvDrawItems.State And DrawItemState.HotLight) Then
                ' Hot-tracked bar item: gradient fill inset by a pixel with a blue border.
                sFmt.SetTabStops(60, New Single() {0})
                'paint the background
                Brush = _
                New Drawing2D.LinearGradientBrush(Bounds, SelectedGradientLeft, SelectedGradientRight, LinearGradientMode.Horizontal)
                EvDrawItems.Graphics.FillRectangle(Brush, _
                Bounds.X + 2, Bounds.Y + 1, Bounds.Width - 3, Bounds.Height - 2)
                EvDrawItems.Graphics.DrawRectangle(Pens.Blue, Bounds.X + 1, Bounds.Y + 1, Bounds.Width - 1, Bounds.Height - 1)
                ' Released here because Brush is reused for the text, and only its last value is
                ' disposed after the branches.
                Brush.Dispose()
                Brush = Nothing

                Brush = New SolidBrush(Color.Black)
                EvDrawItems.Graphics.DrawString(Mi.Text, _
                m_Font, _
                Brush, _
                Bounds.Left + 5, _
                Bounds.Top + 4, _
                sFmt)
            Else
                ' Normal bar item: system control colour filled 3 pixels wider and 1 taller than
                ' the bounds.
                sFmt.SetTabStops(60, New Single() {0})
                'paint the background
                EvDrawItems.Graphics.FillRectangle( _
                SystemBrushes.Control, _
                Bounds.X, _
                Bounds.Y, _
                Bounds.Width + 3, _
                Bounds.Height + 1)
                'draw the text

                Brush = New SolidBrush(Color.Black)
                EvDrawItems.Graphics.DrawString(Mi.Text, _
                m_Font, _
                Brush, _
                Bounds.Left + 5, _
                Bounds.Top + 4, _
                sFmt)
            End If
            Brush.Dispose()
            Brush = Nothing
        Else
            'this is the code to paint sub items
            If GetRealText(Mi) <> "-" Then
                'copy the bounds because i don't want to overite on the MenuItem.Bounds Property
                Dim lBounds As Rectangle = EvDrawItems.Bounds
                lBounds.X += 1
                ' The selected gradient and border cover the whole item, including the side-bar
                ' column, so the side bar is not repainted in this branch.
                If CBool(EvDrawItems.State And DrawItemState.Selected) Then
                    'create the background brush
                    Brush = _
                    New Drawing2D.LinearGradientBrush(lBounds, SelectedGradientLeft, SelectedGradientRight, Drawing2D.LinearGradientMode.Horizontal)
                    'paint the background
                    EvDrawItems.Graphics.FillRectangle(Brush, _
                    lBounds.X + 1, _
                    lBounds.Y + 1, _
                    lBounds.Width - 1, _
                    lBounds.Height - 3)
                    EvDrawItems.Graphics.DrawRectangle(Pens.Blue, _
                    lBounds.X - 1, _
                    lBounds.Y + 1, _
                    lBounds.Width - 1, _
                    lBounds.Height - 3)
                    If m_Icon IsNot Nothing Then
                        ' The shadow is made from a copy because makeShadow overwrites pixels in
                        ' place. Drawing it 2 pixels right and down of the icon leaves it showing
                        ' as an offset shadow.
                        Dim shadow As System.Drawing.Bitmap = New Bitmap(m_Icon)
                        EvDrawItems.Graphics.DrawImage(makeShadow(shadow), EvDrawItems.Bounds.Left + 4, EvDrawItems.Bounds.Top + 5)
                        EvDrawItems.Graphics.DrawImage(m_Icon, EvDrawItems.Bounds.Left + 2, EvDrawItems.Bounds.Top + 3)
                        shadow.Dispose()
                        shadow = Nothing
                    End If
                    Brush.Dispose()
                    Brush = Nothing
                Else
                    ' Unselected item: back colour over the item, then the 20-pixel side bar from
                    ' x = 0 with the icon on it at a fixed offset.
                    Brush = New SolidBrush(MenuBackColor)
                    'paint the background
                    EvDrawItems.Graphics.FillRectangle(Brush, lBounds)
                    'paint the side bar
                    EvDrawItems.Graphics.FillRectangle(New SolidBrush(SideBarColor), 0, EvDrawItems.Bounds.Top, 20, EvDrawItems.Bounds.Height)
                    If m_Icon IsNot Nothing Then
                        EvDrawItems.Graphics.DrawImage(m_Icon, EvDrawItems.Bounds.Left + 3, EvDrawItems.Bounds.Top + 4)
                    End If
                End If
                Dim sFmt As StringFormat
                sFmt = New StringFormat()
                sFmt.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
                sFmt.SetTabStops(60, New Single() {0})
                ' Disabled items are marked only by gray text; the icon is drawn the same either
                ' way.
                If Mi.Enabled Then
                    Brush = New SolidBrush(Color.Black)
                Else
                    Brush = New SolidBrush(Color.Gray)
                End If
                ' Uses GetRealText so the shortcut follows a tab, matching the width MeasureItems
                ' computed; x+25 clears the icon column.
                EvDrawItems.Graphics.DrawString(GetRealText(Mi), m_Font, Brush, EvDrawItems.Bounds.Left + 25, EvDrawItems.Bounds.Top + 4, sFmt)
                Brush.Dispose()
                Brush = Nothing
                sFmt.Dispose()
                sFmt = Nothing
            Else
                'paint the separator
                EvDrawItems.Graphics.FillRectangle(New SolidBrush(MenuBackColor), 0, EvDrawItems.Bounds.Top, EvDrawItems.Bounds.Width, EvDrawItems.Bounds.Height)
                ' The line starts at x = 30, and the side-bar part covers 0 to 20, so the gap from
                ' 20 to 30 keeps the back colour painted just above.
                EvDrawItems.Graphics.FillRectangle(New SolidBrush(MenuSeperaterColor), 30, EvDrawItems.Bounds.Top, EvDrawItems.Bounds.Width, EvDrawItems.Bounds.Height)
                EvDrawItems.Graphics.FillRectangle(New SolidBrush(MenuSeperaterColor), 0, EvDrawItems.Bounds.Top, 20, EvDrawItems.Bounds.Height)
            End If
        End If
    End Sub
    'create a shadow effect
    Private Function makeShadow(ByVal ShadowFor As System.Drawing.Bitmap) As Bitmap
        Dim x As Integer
        Dim y As Integer
        Dim oldColor As Color
        ' Every pixel whose ARGB value is not 0 becomes black at alpha 110, and pixels equal to 0
        ' stay as they are. The icon becomes a translucent silhouette; the bitmap passed in is
        ' changed and returned. Each pixel costs a GetPixel call, e.g. 256 for a 16x16 icon.
        For x = 0 To ShadowFor.Width - 1
            For y = 0 To ShadowFor.Height - 1
                oldColor = ShadowFor.GetPixel(x, y)
                If oldColor.ToArgb <> 0 Then
                    ShadowFor.SetPixel(x, y, Color.FromArgb(110, 0, 0, 0))
                End If
            Next
        Next
        Return ShadowFor
    End Function
    'function to return the clear (without HK) text 
    Public Function GetRealText(ByVal Mi As System.Windows.Forms.MenuItem) As String
        Dim stRes As String
        stRes = Mi.Text
        ' Not binds looser than =, so this reads ShowShortcut And Not (Shortcut = 0): the shortcut
        ' is added only when it is both shown and set.
        If Mi.ShowShortcut And Not Mi.Shortcut = 0 Then
            ' This option (ShowShortCut) should be true
            'and a shortcut should be attached.
            Dim Shortcut As Keys
            Shortcut = Mi.Shortcut
            ' Appends a tab (character 9) and the Keys converter's text for the shortcut. The
            ' measure and draw calls format this tab with their tab stops.
            stRes = stRes & Convert.ToChar(9) & _
            TypeDescriptor.GetConverter( _
            GetType(Keys)).ConvertToString(Shortcut)
        End If
        GetRealText = stRes
    End Function
    ''' <summary>
    ''' Bar-item sizing: fixed 25-pixel height and the text width minus 2, with no icon allowance;
    ''' pairs with drawMenuBarItem.
    ''' </summary>
    Public Sub measureMenuBarItem(ByVal EvMeasureItem As System.Windows.Forms.MeasureItemEventArgs, _
                               ByVal Mi As System.Windows.Forms.MenuItem)
        Dim sFmt As StringFormat = New StringFormat()
        sFmt.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
        sFmt.SetTabStops(60, New Single() {0})

        'set the height of the item
        EvMeasureItem.ItemHeight = 25

        'calculte the width
        EvMeasureItem.ItemWidth = _
            CInt(EvMeasureItem.Graphics.MeasureString(GetRealText(Mi) _
            , m_Font, 10000, sFmt).Width) - 2
        sFmt.Dispose()
        sFmt = Nothing
    End Sub

    ''' <summary>
    ''' HotLight is tested before Selected, so an item with both flags gets the hover look. The
    ''' Selected look draws left, right and top edges but no bottom line, leaving the box open
    ''' toward the drop-down below.
    ''' </summary>
    Public Sub drawMenuBarItem(ByVal e As System.Windows.Forms.DrawItemEventArgs, ByVal Mi As System.Windows.Forms.MenuItem)
        If CBool(e.State And DrawItemState.HotLight) Then
            e.Graphics.FillRectangle(New SolidBrush(SelectedGradientLeft), New Rectangle(e.Bounds.X + 1, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height - 1))
            e.Graphics.DrawRectangle(Pens.Black, New Rectangle(e.Bounds.X + 1, e.Bounds.Y, e.Bounds.Width - 1, e.Bounds.Height - 1))
            e.Graphics.DrawString(Mi.Text, m_Font, Brushes.Black, e.Bounds.Left + 6, e.Bounds.Top + 3)
        ElseIf CBool(e.State And DrawItemState.Selected) Then
            e.Graphics.FillRectangle(New SolidBrush(SideBarColor), New Rectangle(e.Bounds.X + 1, e.Bounds.Y + 1, e.Bounds.Width - 1, e.Bounds.Height - 1))
            e.Graphics.DrawLine(Pens.Black, e.Bounds.Left + 1, e.Bounds.Top, e.Bounds.Left + 1, e.Bounds.Bottom - 1)
            ' Right edge at Left + 1 + (Width - 1), i.e. Left + Width, just right of the filled
            ' area.
            e.Graphics.DrawLine(Pens.Black, e.Bounds.Left + 1 + (e.Bounds.Width - 1), e.Bounds.Top + 1, e.Bounds.Left + 1 + (e.Bounds.Width - 1), e.Bounds.Bottom - 1)
            e.Graphics.DrawLine(Pens.Black, e.Bounds.Left + 1, e.Bounds.Top, e.Bounds.Left + 1 + (e.Bounds.Width - 1), e.Bounds.Top)

            e.Graphics.DrawString(Mi.Text, m_Font, Brushes.Black, e.Bounds.Left + 6, e.Bounds.Top + 3)
        Else
            e.Graphics.FillRectangle(SystemBrushes.Control, _
            e.Bounds.X, _
            e.Bounds.Y, _
            e.Bounds.Width + 1, _
            e.Bounds.Height)
            e.Graphics.DrawString(Mi.Text, m_Font, Brushes.Black, e.Bounds.Left + 6, e.Bounds.Top + 3)
        End If
    End Sub
End Module
