''' <summary>
''' Main window of the palette program. It builds a PaletteControl from the values of a configForm,
''' keeps the toolbar (lightness and chroma sliders, layout selector) in step with the palette, and
''' shows the selected cell on the status line in the display format the configuration chose. Menu
''' commands go to the palette's load, save and export methods, and every save or export picks its
''' file through askSave. The field conf holds the configForm in force, which displayValue reads.
''' The constructor must create and add pal before it syncs the sliders and applies the
''' configuration, and the window is sized last.
''' </summary>
Public Class mainForm
    Friend WithEvents pal As PaletteControl
    ''' <summary>
    ''' The configForm whose values the palette follows: the one read from Conf.ini at start, then
    ''' each one closed with OK.
    ''' </summary>
    Private conf As configForm

    Public Sub New()
        InitializeComponent()
        ' configForm reads Conf.ini in its constructor.
        conf = New configForm
        ' The starting base color 128,128,255 is what the status line shows after a start without
        ' Conf.ini ("RGB: 128, 128, 255").
        pal = New PaletteControl(layoutOf(conf.cbLayout.SelectedIndex), Color.FromArgb(128, 128, 255))
        pal.Location = New Point(pnTools.Right, pnTools.Top + 8)
        Me.Controls.Add(pal)
        ' The sliders take the palette's own widths, so the first Generate uses them unchanged.
        ' Setting Value raises ValueChanged, which writes the same value back.
        tbL.Value = pal.dL
        tbC.Value = pal.dC
        applyConfig(conf)
        ' Called directly because Resize fires only when the size changes, and the window must fit
        ' the palette even when the configured layout keeps the default size.
        pal_Resize(pal, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' cbLayout is sorted: 16-patch, 4-patch, Custom, Huge, Slim. No saved layout gives 16-patch.
    ''' </summary>
    Private Function layoutOf(ByVal idx As Integer) As PaletteStyle
        ' PaletteStyle values follow the cbStyle order (Patch16 0, Patch4 1, Slim 2, CustomMxN 3,
        ' Huge 4), so this array turns a position in the sorted cbLayout into that value. For
        ' example, cbLayout index 4 (Slim) gives Slim, which is 2.
        Dim sorted() As PaletteStyle = {PaletteStyle.Patch16, PaletteStyle.Patch4, PaletteStyle.CustomMxN, PaletteStyle.Huge, PaletteStyle.Slim}
        ' SelectedIndex is -1 when nothing is selected.
        If idx < 0 Then Return PaletteStyle.Patch16
        Return sorted(idx)
    End Function

    ''' <summary>
    ''' The custom layout, sensitivity, display value and layout of a configForm go to the palette.
    ''' </summary>
    Friend Sub applyConfig(ByVal c As configForm)
        ' Replaced first so that displayValue, reached from the palette's events during the
        ' assignments below, already reads the new radio buttons.
        conf = c
        pal.CellsRow = c.udRows.Value
        pal.CellsColumn = c.udCols.Value
        pal.Gaps = c.udGap.Value
        pal.CellSize = c.udCellSize.Value
        pal.Lightness = c.udL.Value
        pal.Chroma = c.udC.Value
        pal.Style = layoutOf(c.cbLayout.SelectedIndex)
        ' Because PaletteStyle values equal cbStyle positions, the style serves as the index. The
        ' SelectedIndexChanged handler then finds the style equal and does nothing.
        cbStyle.SelectedIndex = pal.Style
    End Sub

    ''' <summary>
    ''' The selected color in the display value chosen in the configurations.
    ''' </summary>
    Friend Function displayValue(ByVal c As Cell) As String
        Dim clr As Color = c.cColor
        Dim cy, m, y, k As Byte
        ' Checked in the order HEX, HSB, CMYK, and RGB is the fallback when none of these is
        ' checked.
        If conf.rbHEX.Checked Then Return "HEX: " & c.Cname
        ' Hue is in degrees, and saturation and brightness (0 to 1) are scaled to percent before
        ' CInt rounds them. Pure red gives "HSB: 0, 100%, 50%".
        If conf.rbHSB.Checked Then Return "HSB: " & CInt(clr.GetHue()) & ", " & CInt(clr.GetSaturation() * 100) & "%, " & CInt(clr.GetBrightness() * 100) & "%"
        If conf.rbCMYK.Checked Then
            ' cy, m, y and k are filled ByRef as percentages, so pure red gives 0, 100, 100, 0.
            Call New GenoColor.GenoColor().RGBtoCMYK(clr.R, clr.G, clr.B, cy, m, y, k)
            Return "CMYK: " & cy & ", " & m & ", " & y & ", " & k
        End If
        Return "RGB: " & clr.R & ", " & clr.G & ", " & clr.B
    End Function

    ''' <summary>
    ''' Asks for a file to write with the given filter; returns "" when cancelled.
    ''' </summary>
    Private Function askSave(ByVal filter As String) As String
        dlgSave.Filter = filter
        ' Cleared so the dialog does not propose the previous file.
        dlgSave.FileName = ""
        ' Cancel, or any result other than OK, gives "". The export handlers test for that before
        ' writing.
        If dlgSave.ShowDialog() <> DialogResult.OK Then Return ""
        Return dlgSave.FileName
    End Function

    Private Sub pal_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pal.Resize
        ' There is an 8-pixel margin to the right of the palette and under whichever of the
        ' palette and the tool panel reaches lower, plus room for the status strip.
        Me.ClientSize = New Size(pal.Right + 8, Math.Max(pal.Bottom, pnTools.Bottom) + 8 + StatusStrip1.Height)
    End Sub

    Private Sub pal_paletteSelectCellEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs) Handles pal.paletteSelectCellEvent
        ' Reads the palette's current cell, not the event arguments.
        lbStatus.Text = displayValue(pal.Current)
    End Sub

    Private Sub pal_paletteNotifyEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs) Handles pal.paletteNotifyEvent
        lbStatus.Text = e.notify
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        ColorDialog1.Color = pal.pColor
        ' Setting pColor rebuilds the palette around the new base color. For Patch16 the base
        ' lands in centre cell 8.
        If ColorDialog1.ShowDialog() = DialogResult.OK Then pal.pColor = ColorDialog1.Color
    End Sub

    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        pal.GenerateColors()
        ' GenerateColors replaces only unlocked cells, and Repaint then shows the result.
        pal.Repaint()
    End Sub

    Private Sub btnLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLock.Click
        ' lockCurrent toggles the lock on the selected cell and refuses the centre cell.
        pal.lockCurrent()
        pal.Repaint()
    End Sub

    Private Sub tbL_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbL.ValueChanged
        ' This only sets the lightness width for the next Generate and does not regenerate now.
        pal.dL = tbL.Value
    End Sub

    Private Sub tbC_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbC.ValueChanged
        pal.dC = tbC.Value
    End Sub

    Private Sub cbStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbStyle.SelectedIndexChanged
        ' The guard stops the echo caused when applyConfig or mnuOpen_Click set cbStyle from
        ' pal.Style from assigning the style a second time.
        If pal.Style <> cbStyle.SelectedIndex Then pal.Style = cbStyle.SelectedIndex
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        ' AndAlso loads only after OK. When loadFromFile returns False, the layout and selector
        ' are left as they were.
        If dlgOpen.ShowDialog() = DialogResult.OK AndAlso pal.loadFromFile(dlgOpen.FileName) Then
            ' The selector follows the layout stored in the file.
            cbStyle.SelectedIndex = pal.Style
            pal.Refresh()
        End If
    End Sub

    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        ' Reuses the open dialog's filter, so files saved here appear in Open.
        pal.saveToFile(askSave(dlgOpen.Filter))
    End Sub

    Private Sub mnuExportImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportImage.Click
        Dim formats() As Imaging.ImageFormat = {Imaging.ImageFormat.Png, Imaging.ImageFormat.Bmp, Imaging.ImageFormat.Jpeg}
        Dim f As String = askSave("PNG image (*.png)|*.png|BMP image (*.bmp)|*.bmp|JPEG image (*.jpg)|*.jpg")
        ' FilterIndex is 1-based and follows the filter order, so 1 gives PNG, 2 BMP and 3 JPEG.
        If f <> "" Then pal.saveAsImage(f, formats(dlgSave.FilterIndex - 1))
    End Sub

    Private Sub mnuExportACO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportACO.Click
        Dim f As String = askSave("Adobe color swatch (*.aco)|*.aco")
        If f <> "" Then pal.toACO(f)
    End Sub

    Private Sub mnuExportCCS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExportCCS.Click
        Dim f As String = askSave("SolidWorks color palette (*.ccs)|*.ccs")
        ' The palette's display name is the chosen file name without its extension, so "blue.ccs"
        ' gives "blue".
        If f <> "" Then pal.toSWPalette(f, IO.Path.GetFileNameWithoutExtension(f))
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfig.Click
        ' A new configForm starts from Conf.ini. On Cancel the form is dropped, and conf and the
        ' palette stay as they were.
        Dim c As New configForm
        If c.ShowDialog(Me) = DialogResult.OK Then applyConfig(c)
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim a As New aboutForm
        ' Modal with this window as owner.
        a.ShowDialog(Me)
    End Sub
End Class
