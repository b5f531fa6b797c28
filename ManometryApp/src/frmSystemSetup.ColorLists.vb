' Fills combo boxes with either the names of the Color type's public static properties or the
' installed font family names, and paints ComboBox1's entries as swatches of their color. The
' color filler switches a box to fixed-height owner drawing, which makes ComboBox1's DrawItem
' handler responsible for rendering it. That handler reads each item's text back through
' Color.FromName, so ComboBox1 is expected to hold color names.
Partial Public Class frmSystemSetup
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

    Private Sub filllistboxwithcolors(ByVal Combo_Name As ComboBox)
        Combo_Name.DrawMode = DrawMode.OwnerDrawFixed
        Combo_Name.DropDownStyle = ComboBoxStyle.DropDownList
        Combo_Name.ItemHeight = 15
        With Combo_Name
            .BeginUpdate()
            .Items.Clear()
            Dim objColorProp As System.Reflection.PropertyInfo
            ' Only the property names are stored, so the drawing handler must turn each name back
            ' into a color.
            For Each objColorProp In GetType(Color).GetProperties(System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)
                .Items.Add(objColorProp.Name)
            Next
            .EndUpdate()
        End With
    End Sub
    Private Sub GetFontNameToCombobox(ByVal Combo_name As ComboBox)
        Combo_name.ItemHeight = 15
        With Combo_name
            .BeginUpdate()
            .Items.Clear()
            Dim myfonts As FontFamily
            For Each myfonts In FontFamily.Families
                Combo_name.Items.Add(myfonts.Name.ToString)
            Next
            .EndUpdate()
        End With
        Combo_name.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub
    Private Sub ComboBox1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox1.DrawItem
        ' Index is -1 when the box paints without an item, so there is nothing to draw.
        If e.Index < 0 Then Return
        Dim rItem As Rectangle = e.Bounds
        If (e.State And DrawItemState.Selected) <> 0 Then
            e.Graphics.FillRectangle(SystemBrushes.Highlight, rItem)
        Else
            e.Graphics.FillRectangle(SystemBrushes.Window, rItem)
        End If
        Dim strColor As String = CType(ComboBox1.Items(e.Index), String)
        Dim brsColor As New SolidBrush(System.Drawing.Color.FromName(strColor))
        e.Graphics.FillRectangle(brsColor, rItem)
        Dim brs As Brush = Brushes.White
        ' Text color follows the summed channels: Yellow gives 255+255+0=510, which is over 384,
        ' so the text is black; Navy gives 0+0+128=128, so the text is white.
        If CInt(brsColor.Color.R) + CInt(brsColor.Color.G) + CInt(brsColor.Color.B) > 384 Then
            brs = Brushes.Black
        End If
        brsColor.Dispose()
        e.Graphics.DrawString(strColor, ComboBox1.Font, brs, rItem.X, rItem.Y)
    End Sub

#End Region

End Class
