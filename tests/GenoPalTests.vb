Imports System.IO
Imports System.Xml
Imports GenoPal

''' <summary>
''' Drives the running GenoPalette window through its controls and menus. xUnit makes one instance
''' per test and disposes it afterwards.
''' </summary>
Public Class GenoPalTests
    Implements IDisposable

    ''' <summary>
    ''' Conf.ini beside the executable, which configForm reads when it is constructed.
    ''' </summary>
    Private ReadOnly conf As String = Path.Combine(Application.StartupPath, "Conf.ini")
    Private ReadOnly tmp As String = Path.Combine(Path.GetTempPath(), "genopal-test")
    ''' <summary>
    ''' The window of the current test. The next Start and Dispose both close it.
    ''' </summary>
    Private f As mainForm

    ''' <summary>Starts GenoPalette as its start command does, after Conf.ini is written by setUp, or removed.</summary>
    Private Function Start(Optional ByVal setUp As Action(Of configForm) = Nothing) As mainForm
        If f IsNot Nothing Then f.Close()
        ' Deleted first, so a setUp-less start runs with no saved configuration.
        File.Delete(conf)
        If setUp IsNot Nothing Then
            Dim c As New configForm
            setUp(c)
            ' The settings are written before mainForm is created, because its constructor reads
            ' them.
            c.WriteINIData()
        End If
        Directory.CreateDirectory(tmp)
        f = New mainForm
        f.Show()
        Return f
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Close()
        File.Delete(conf)
    End Sub

    Private Sub AssertWindowHoldsPalette()
        Assert.True(f.ClientRectangle.Contains(f.pal.Bounds))
    End Sub

    <Fact>
    Sub StartBuildsThePaletteFromConfIni()
        Start()
        ' Without Conf.ini, cbLayout has no selection, which gives Patch16.
        Assert.Equal(PaletteStyle.Patch16, f.pal.Style)
        Assert.Equal("RGB: 128, 128, 255", f.lbStatus.Text)
        Start(Sub(c)
                  ' Index 4 of the sorted list is Slim.
                  c.cbLayout.SelectedIndex = 4
                  c.udRows.Value = 3
                  c.udL.Value = 20
                  c.udC.Value = 70
              End Sub)
        Assert.Equal(PaletteStyle.Slim, f.pal.Style)
        Assert.Equal(85, f.pal.Cells.Count)
        Assert.Equal(New Integer() {3, 20, 70}, New Integer() {f.pal.CellsRow, f.pal.Lightness, f.pal.Chroma})
        AssertWindowHoldsPalette()
    End Sub

    <Fact>
    Sub BaseColorRegeneratesThePaletteRoundIt()
        Start()
        Dim before As List(Of Color) = ColorsOf(f.pal)
        f.pal.pColor = Color.Red
        ' In Patch16 the base color sits in centre cell 8.
        Assert.Equal(Color.Red.ToArgb(), CellAt(f.pal, 8).cColor.ToArgb())
        Assert.Equal("RGB: 255, 0, 0", f.lbStatus.Text)
        Assert.NotEqual(before(0), CellAt(f.pal, 0).cColor)
    End Sub

    <Fact>
    Sub GenerateRenewsUnlockedCellsOnly()
        Start()
        Click(f.pal, 20, 20)
        f.pal.lockCurrent()
        Dim before As List(Of Color) = ColorsOf(f.pal)
        f.btnGenerate.PerformClick()
        Dim after As List(Of Color) = ColorsOf(f.pal)
        Assert.Equal(before(0), after(0))
        Assert.NotEqual(before(1), after(1))
    End Sub

    <Fact>
    Sub SlidersSetTheWidthsOfTheNextGenerate()
        Start()
        ' Zero widths make every generated cell equal to the base color.
        f.tbL.Value = 0
        f.tbC.Value = 0
        Assert.Equal(New Integer() {0, 0}, New Integer() {f.pal.dL, f.pal.dC})
        f.btnGenerate.PerformClick()
        Assert.All(ColorsOf(f.pal), Sub(c) Assert.Equal(f.pal.pColor.ToArgb(), c.ToArgb()))
    End Sub

    <Fact>
    Sub LayoutSelectorSetsTheStyleAndTheWindowFollows()
        Start()
        ' Walks down from Huge, so that each smaller layout must also shrink the window back
        ' around the palette.
        For i As Integer = 4 To 0 Step -1
            f.cbStyle.SelectedIndex = i
            Assert.Equal(CType(i, PaletteStyle), f.pal.Style)
            AssertWindowHoldsPalette()
        Next
    End Sub

    <Fact>
    Sub LockButtonTogglesTheSelectedCellButNotTheCentre()
        Start()
        Click(f.pal, 20, 20)
        f.btnLock.PerformClick()
        Assert.True(CellAt(f.pal, 0).isLocked)
        f.btnLock.PerformClick()
        Assert.False(CellAt(f.pal, 0).isLocked)
        Click(f.pal, 100, 100)
        f.btnLock.PerformClick()
        ' The centre cell never locks, even though it is selected.
        Assert.False(CellAt(f.pal, 8).isLocked)
    End Sub

    <Fact>
    Sub OpenShowsTheSavedPalette()
        Start()
        ' Index 1 is Patch4.
        f.cbStyle.SelectedIndex = 1
        Click(f.pal, 20, 20)
        f.btnLock.PerformClick()
        Dim saved As List(Of Color) = ColorsOf(f.pal)
        Dim file1 As String = Path.Combine(tmp, Guid.NewGuid().ToString() & ".ncf")
        ' Queued before the click, because PerformClick blocks in the modal dialog and the queued
        ' answer runs from that dialog's message loop.
        AnswerFileDialog(file1)
        f.mnuSave.PerformClick()
        f.cbStyle.SelectedIndex = 4
        AnswerFileDialog(file1)
        f.mnuOpen.PerformClick()
        Assert.Equal(PaletteStyle.Patch4, f.pal.Style)
        Assert.Equal(1, f.cbStyle.SelectedIndex)
        Assert.Equal(saved, ColorsOf(f.pal))
        Assert.True(CellAt(f.pal, 0).isLocked)
        AssertWindowHoldsPalette()
    End Sub

    <Fact>
    Sub ExportImageWritesTheChosenFormat()
        Start()
        Dim formats() As Imaging.ImageFormat = {Imaging.ImageFormat.Png, Imaging.ImageFormat.Bmp, Imaging.ImageFormat.Jpeg}
        For i As Integer = 0 To 2
            Dim file1 As String = Path.Combine(tmp, Guid.NewGuid().ToString())
            ' The name has no extension, and the save dialog adds the one of the chosen type. The
            ' file is therefore found by prefix.
            AnswerFileDialog(file1, i)
            f.mnuExportImage.PerformClick()
            Using img As Image = Image.FromFile(Directory.GetFiles(tmp, Path.GetFileName(file1) & "*")(0))
                Assert.Equal(formats(i).Guid, img.RawFormat.Guid)
            End Using
        Next
    End Sub

    <Fact>
    Sub ExportACOWritesOneEntryPerCell()
        Start()
        Dim file1 As String = Path.Combine(tmp, Guid.NewGuid().ToString() & ".aco")
        AnswerFileDialog(file1)
        f.mnuExportACO.PerformClick()
        Dim b() As Byte = File.ReadAllBytes(file1)
        ' Version word 1, then 17 entries, the Patch16 cell count.
        Assert.Equal(New Byte() {0, 1, 0, 17}, b.Take(4).ToArray())
    End Sub

    <Fact>
    Sub ExportSolidWorksPaletteIsNamedAfterItsFile()
        Start()
        Dim file1 As String = Path.Combine(tmp, Guid.NewGuid().ToString() & ".ccs")
        OnNextForm(Sub(d)
                       ' Queued from inside the file dialog's answer, so that it catches the
                       ' message box shown after the file is written.
                       OnNextForm(Sub(box) box.Close())
                       FillFileDialog(d, file1)
                   End Sub)
        f.mnuExportCCS.PerformClick()
        Dim doc As New XmlDocument()
        doc.Load(file1)
        Assert.Equal(Path.GetFileNameWithoutExtension(file1), doc.DocumentElement.GetAttribute("DisplayName"))
        Assert.Equal(40, doc.DocumentElement.ChildNodes.Count)
    End Sub

    <Fact>
    Sub ConfigurationsOKAppliesAndSavesAndCancelChangesNothing()
        Start()
        OnNextForm(Sub(d)
                       Dim c As configForm = CType(d, configForm)
                       Assert.True(c.ClientRectangle.Contains(c.cbLayout.Bounds))
                       c.cbLayout.SelectedIndex = 2
                       c.udRows.Value = 3
                       c.udCols.Value = 4
                       c.rbHEX.Checked = True
                       ' OK applies the settings to the palette and writes Conf.ini.
                       c.cmdOK.PerformClick()
                   End Sub)
        f.mnuConfig.PerformClick()
        Assert.Equal(PaletteStyle.CustomMxN, f.pal.Style)
        Assert.Equal(12, f.pal.Cells.Count)
        Assert.StartsWith("HEX: #", f.lbStatus.Text)
        OnNextForm(Sub(d)
                       Dim c As configForm = CType(d, configForm)
                       c.udRows.Value = 9
                       c.rbRGB.Checked = True
                       c.cmdCancel.PerformClick()
                   End Sub)
        f.mnuConfig.PerformClick()
        Assert.Equal(12, f.pal.Cells.Count)
        ' A fresh configForm reads Conf.ini, so it shows what OK saved and that Cancel left it
        ' alone. Up-down values are Decimal.
        Dim saved As New configForm
        Assert.Equal(New Object() {2, 3D, 4D, True, False}, New Object() {saved.cbLayout.SelectedIndex, saved.udRows.Value, saved.udCols.Value, saved.rbHEX.Checked, saved.rbRGB.Checked})
    End Sub

    <Fact>
    Sub StatusLineShowsTheDisplayValueAndNotices()
        Start()
        f.pal.pColor = Color.Red
        Dim c As New configForm
        Dim shown As New Dictionary(Of RadioButton, String) From {
            {c.rbHEX, "HEX: #FF0000"}, {c.rbHSB, "HSB: 0, 100%, 50%"}, {c.rbCMYK, "CMYK: 0, 100, 100, 0"}, {c.rbRGB, "RGB: 255, 0, 0"}}
        For Each rb As KeyValuePair(Of RadioButton, String) In shown
            rb.Key.Checked = True
            ' The same form is applied again, so only the display radio button differs between
            ' rounds.
            f.applyConfig(c)
            Assert.Equal(rb.Value, f.lbStatus.Text)
        Next
        Raise(f.pal, "OnKeyDown", New KeyEventArgs(Keys.ControlKey Or Keys.Control))
        Raise(f.pal, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 20, 20, 0))
        ' A notice from the palette replaces the display value on the status line.
        Assert.Equal("Color locked.", f.lbStatus.Text)
    End Sub

    <Fact>
    Sub AboutClosesOnAClickElsewhere()
        Start()
        Dim a As New aboutForm
        a.Show(f)
        ' A click on the about box closes and disposes it.
        Raise(a, "OnClick", EventArgs.Empty)
        Assert.True(a.IsDisposed)
    End Sub
End Class
