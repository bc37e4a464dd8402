Imports System.IO
Imports System.Xml

''' <summary>
''' Drives PaletteControl and GenoColor directly, without a main window, through the UI module's
''' event helpers.
''' </summary>
Public Class GenoColorTests
    ''' <summary>
    ''' One folder shared by all the tests, and each test overwrites its own file names in it.
    ''' </summary>
    Private ReadOnly tmp As String = Path.Combine(Path.GetTempPath(), "genocolor-test")

    ''' <summary>
    ''' Every palette starts from base color 40,120,200, whose cell name is "#2878C8".
    ''' </summary>
    Private Function NewPalette(ByVal style As PaletteStyle) As PaletteControl
        Directory.CreateDirectory(tmp)
        Return New PaletteControl(style, Color.FromArgb(40, 120, 200))
    End Function

    <Fact>
    Sub EachLayoutHasItsCellsKeysIndexesAndSize()
        Dim p As PaletteControl = NewPalette(PaletteStyle.Huge)
        ' Huge has 30 columns at a 31-pixel pitch, so point (625, 408) is column 20, row 13, which
        ' is index 13*30+20 = 410.
        Click(p, 20 * 31 + 5, 13 * 31 + 5)
        Assert.Equal(13 * 30 + 20, p.Current.index)
        ' Patch16, Patch4, Slim, CustomMxN, Huge; Huge last, then Slim, so a far selection must not outlive it.
        Dim counts() As Integer = {17, 5, 85, 100, 510}
        Dim sizes() As Size = {New Size(200, 200), New Size(400, 300), New Size(89, 305), New Size(295, 295), New Size(929, 526)}
        ' Each entry is columns by pitch, with Size.Empty for the patch layouts, which have no
        ' grid. In Slim, cell 7 is row 1, column 2, at (36, 18).
        Dim grid() As Size = {Size.Empty, Size.Empty, New Size(5, 18), New Size(10, 30), New Size(30, 31)}
        For Each s As PaletteStyle In New PaletteStyle() {PaletteStyle.Slim, PaletteStyle.Patch16, PaletteStyle.Patch4, PaletteStyle.CustomMxN, PaletteStyle.Huge, PaletteStyle.Slim}
            p.Style = s
            Assert.Equal(counts(s), p.Cells.Count)
            Assert.Equal(sizes(s), p.Size)
            For i As Integer = 0 To p.Cells.Count - 1
                Dim c As Cell = CellAt(p, i)
                ' Cells are keyed by the text of the cell's top-left point, such as "{X=36,Y=18}",
                ' so the key and the index must name the same cell.
                Assert.Same(c, p.Cells(c.Rect.Location.ToString()))
                If grid(s).Width > 0 Then
                    Assert.Equal(i, c.row * grid(s).Width + c.col)
                    Assert.Equal(New Point(c.col * grid(s).Height, c.row * grid(s).Height), c.Rect.Location)
                Else
                    ' Patch cells carry row -1 rather than a grid position.
                    Assert.Equal(-1, c.row)
                End If
            Next
            ' After each layout change, the selected cell holds the base color.
            Assert.Equal(p.pColor, CellAt(p, p.Current.index).cColor)
        Next
        ' The Patch16 centre is 120 wide inside 200, a 40-pixel border each side. The Patch4 cell
        ' 3 is also centred: 80+240+80 = 400 and 90+120+90 = 300.
        Assert.Equal(New Rectangle(40, 40, 120, 120), CellAt(NewPalette(PaletteStyle.Patch16), 8).Rect)
        Assert.Equal(New Rectangle(80, 90, 240, 120), CellAt(NewPalette(PaletteStyle.Patch4), 3).Rect)
    End Sub

    <Fact>
    Sub MouseSelectsSwapsRegeneratesAndEscKeepsTheSelection()
        Dim p As PaletteControl = NewPalette(PaletteStyle.Patch16)
        Dim before As List(Of Color) = ColorsOf(p)
        Click(p, 20, 20)
        Assert.Equal(0, p.Current.index)
        Assert.Equal(before(0), p.Current.cColor)

        ' Pressing on cell 0 and releasing over (180, 20), which lies in cell 4, swaps the two
        ' colors, and the selection follows to cell 4.
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, 20, 20, 0)
        Raise(p, "OnMouseDown", e)
        Raise(p, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 180, 20, 0))
        Assert.Equal(before(0), CellAt(p, 4).cColor)
        Assert.Equal(before(4), CellAt(p, 0).cColor)
        Assert.Equal(4, p.Current.index)

        ' Esc is character 27.
        Raise(p, "OnKeyPress", New KeyPressEventArgs(ChrW(27)))
        Assert.Equal(4, p.Current.index)

        ' A double-click on cell 4 rebuilds the palette around its color: that color moves to
        ' centre cell 8 and cell 4 gets a new one.
        Raise(p, "OnDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 180, 20, 0))
        Assert.NotEqual(before(0), CellAt(p, 4).cColor)
        Assert.Equal(before(0), CellAt(p, 8).cColor)
    End Sub

    <Fact>
    Sub ArrowKeysMoveTheSelectedCellThroughTheGrid()
        Dim p As PaletteControl = NewPalette(PaletteStyle.Slim)
        Click(p, 5, 5)
        Dim picked As Color = p.Current.cColor
        ' Slim has 5 columns, so from cell 0 Right gives 1, Down adds 5 to give 6, Up gives 1 and
        ' Left gives 0. The picked color travels with the selection.
        For Each k As KeyValuePair(Of Keys, Integer) In New Dictionary(Of Keys, Integer) From {{Keys.Right, 1}, {Keys.Down, 6}, {Keys.Up, 1}, {Keys.Left, 0}}
            Raise(p, "OnKeyUp", New KeyEventArgs(k.Key))
            Assert.Equal(k.Value, p.Current.index)
            Assert.Equal(picked, CellAt(p, k.Value).cColor)
        Next
        ' GetCell by position gives Nothing outside the grid.
        Assert.Null(p.Cells.GetCell(17, 0))
    End Sub

    <Fact>
    Sub CtrlClickLocksAndGenerateKeepsLockedCells()
        Dim p As PaletteControl = NewPalette(PaletteStyle.Patch16)
        Dim notes As New List(Of String)
        AddHandler p.paletteNotifyEvent, Sub(s, e) notes.Add(e.notify)
        ' Ctrl held down makes the next clicks lock cells rather than select them. The centre
        ' (100, 100) is refused with a notice, and the notices arrive in click order.
        Raise(p, "OnKeyDown", New KeyEventArgs(Keys.ControlKey Or Keys.Control))
        Raise(p, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 20, 20, 0))
        Raise(p, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0))
        Raise(p, "OnKeyUp", New KeyEventArgs(Keys.ControlKey))
        Assert.Equal(New String() {"Color locked.", "Center color cannot be locked."}, notes.ToArray())
        Assert.True(CellAt(p, 0).isLocked)
        Assert.False(CellAt(p, 8).isLocked)

        Dim before As List(Of Color) = ColorsOf(p)
        p.GenerateColors()
        Dim after As List(Of Color) = ColorsOf(p)
        Assert.Equal(before(0), after(0))
        ' The range holds cells 1 to 16, and it differs once at least one unlocked cell changes.
        Assert.NotEqual(before.GetRange(1, 16), after.GetRange(1, 16))
    End Sub

    <Fact>
    Sub RedrawPaletteKeepsColorsNamesAndLocks()
        Dim p As PaletteControl = NewPalette(PaletteStyle.Slim)
        Click(p, 5, 5)
        p.lockCurrent()
        CellAt(p, 2).Cname = "mine"
        Dim before As List(Of Color) = ColorsOf(p)
        ' redrawPalette rebuilds the drawing without touching colors, names or locks.
        p.redrawPalette()
        Assert.Equal(before, ColorsOf(p))
        Assert.True(CellAt(p, 0).isLocked)
        Assert.Equal("mine", CellAt(p, 2).Cname)
    End Sub

    <Fact>
    Sub SaveThenLoadGivesTheSavedColorsLocksAndLayout()
        Dim p As PaletteControl = NewPalette(PaletteStyle.Patch4)
        Dim f As String = Path.Combine(tmp, "p.ncf")
        Click(p, 20, 20)
        ' Cell 0 is locked before saving, so the lock must survive the round trip.
        p.lockCurrent()
        Dim saved As List(Of Color) = ColorsOf(p)
        Assert.True(p.saveToFile(f))
        ' This switch to another layout proves that the load sets the layout back.
        p.Style = PaletteStyle.Huge
        Assert.True(p.loadFromFile(f))
        Assert.Equal(PaletteStyle.Patch4, p.Style)
        Assert.Equal(saved, ColorsOf(p))
        Assert.True(CellAt(p, 0).isLocked)
        ' Cell 3 is the Patch4 centre, and after loading it is selected and its color becomes the
        ' base.
        Assert.Equal(3, p.Current.index)
        Assert.Equal(saved(3), p.pColor)

        ' A missing file shows a message box, which is closed so that loadFromFile can return
        ' False.
        OnNextForm(Sub(box) box.Close())
        Assert.False(p.loadFromFile(Path.Combine(tmp, "none.ncf")))

        Using fs As New FileStream(f, FileMode.Create)
            ' The file holds a layout entry but no palette, and loading it must fail without
            ' applying that layout.
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(fs, New Hashtable From {{"layout", PaletteStyle.Slim}, {"other", New Version(1, 0)}})
        End Using
        OnNextForm(Sub(box) box.Close())
        Assert.False(p.loadFromFile(f))
        Assert.Equal(PaletteStyle.Patch4, p.Style)
    End Sub

    <Fact>
    Sub SaveAsImageWritesEachFormatWithTheCells()
        Dim p As PaletteControl = NewPalette(PaletteStyle.Patch16)
        For Each fmt As Imaging.ImageFormat In New Imaging.ImageFormat() {Imaging.ImageFormat.Png, Imaging.ImageFormat.Bmp, Imaging.ImageFormat.Jpeg}
            ' For these formats ImageFormat.ToString gives "Png", "Bmp" and "Jpeg".
            Dim f As String = Path.Combine(tmp, "p." & fmt.ToString())
            p.saveAsImage(f, fmt)
            Using img As New Bitmap(f)
                Assert.Equal(fmt.Guid, img.RawFormat.Guid)
                Assert.Equal(p.ClientSize, img.Size)
                ' The pixel is compared only for PNG.
                If fmt.Guid = Imaging.ImageFormat.Png.Guid Then Assert.Equal(CellAt(p, 0).cColor.ToArgb(), img.GetPixel(20, 20).ToArgb())
            End Using
        Next
    End Sub

    <Fact>
    Sub ToACOWritesVersion1And2BlocksWithOneEntryPerCell()
        Dim p As PaletteControl = NewPalette(PaletteStyle.Patch4)
        Dim f As String = Path.Combine(tmp, "p.aco")
        File.Delete(f)
        p.toACO(f)
        Dim b() As Byte = File.ReadAllBytes(f)
        ' Reads a big-endian 16-bit word, as the ACO format stores every field.
        Dim word As Func(Of Integer, Integer) = Function(at) b(at) * 256 + b(at + 1)
        Assert.Equal(1, word(0))
        Assert.Equal(5, word(2))
        ' Version 1 has a 4-byte header and then 5 entries of 10 bytes (color space 0 for RGB,
        ' then R, G and B, then 0), so version 2 starts at byte 54.
        Dim at2 As Integer = 4 + 5 * 10
        Assert.Equal(2, word(at2))
        Assert.Equal(5, word(at2 + 2))
        Dim pos As Integer = at2 + 4
        For i As Integer = 0 To 4
            Dim c As Cell = CellAt(p, i)
            ' Channels are scaled by 257, so 255 becomes 65535.
            Assert.Equal(New Integer() {0, c.cColor.R * 257, c.cColor.G * 257, c.cColor.B * 257, 0}, _
                         New Integer() {word(4 + i * 10), word(6 + i * 10), word(8 + i * 10), word(10 + i * 10), word(12 + i * 10)})
            Assert.Equal(New Integer() {c.cColor.R * 257, c.cColor.G * 257, c.cColor.B * 257}, New Integer() {word(pos + 2), word(pos + 4), word(pos + 6)})
            ' A version 2 entry adds a 32-bit name length in UTF-16 units that counts a
            ' terminating zero. "#2878C8" gives 8, so that entry is 14 + 16 = 30 bytes.
            Dim len As Integer = word(pos + 10) * 65536 + word(pos + 12)
            Assert.Equal(c.Cname, Text.Encoding.BigEndianUnicode.GetString(b, pos + 14, (len - 1) * 2))
            pos += 14 + len * 2
        Next
        ' The last entry must end exactly at the end of the file.
        Assert.Equal(b.Length, pos)
    End Sub

    <Fact>
    Sub ToSWPaletteWritesFortyColorsFromCellZero()
        Dim p As PaletteControl = NewPalette(PaletteStyle.Patch16)
        Dim f As String = Path.Combine(tmp, "p.ccs")
        ' Writing the palette shows a message box, which is closed.
        OnNextForm(Sub(box) box.Close())
        p.toSWPalette(f, "mine")
        Dim doc As New XmlDocument()
        doc.Load(f)
        Assert.Equal("mine", doc.DocumentElement.GetAttribute("DisplayName"))
        Dim colors As XmlNodeList = doc.DocumentElement.ChildNodes
        Assert.Equal(40, colors.Count)
        For i As Integer = 0 To 39
            ' The 40 colors cycle through the 17 cells, so entry 17 repeats cell 0.
            Assert.Equal(CellAt(p, i Mod 17).getColorHexRGB(), CType(colors(i), XmlElement).GetAttribute("RGB"))
        Next
    End Sub

    <Fact>
    Sub LabRoundTripAndOutOfGamutRefusal()
        Dim g As New GenoColor.GenoColor()
        Dim L, a, b As Double
        ' The set includes a very dark color and white, to test the round trip at both ends of the
        ' range.
        For Each c As Color In New Color() {Color.FromArgb(40, 120, 200), Color.FromArgb(255, 0, 0), Color.FromArgb(3, 2, 1), Color.White}
            Dim back As Color
            g.RGBtoCIE(c, L, a, b)
            Assert.True(g.CIEtoRGB(L, a, b, back))
            Assert.Equal(c.ToArgb(), back.ToArgb())
        Next
        Dim kept As Color = Color.Olive
        ' L 50 with a 120 and b -120 is outside RGB. CIEtoRGB returns False and leaves its ByRef
        ' color as it was.
        Assert.False(g.CIEtoRGB(50, 120, -120, kept))
        Assert.Equal(Color.Olive, kept)
    End Sub

    <Fact>
    Sub CMYKOfPureRedAndHexPadding()
        Dim c, m, y, k As Byte
        Call New GenoColor.GenoColor().RGBtoCMYK(255, 0, 0, c, m, y, k)
        Assert.Equal(New Byte() {0, 100, 100, 0}, New Byte() {c, m, y, k})
        Call New GenoColor.GenoColor().RGBtoCMYK(0, 0, 0, c, m, y, k)
        ' Black gives only K, at 100.
        Assert.Equal(New Byte() {0, 0, 0, 100}, New Byte() {c, m, y, k})
        Dim cell As New Cell(Color.FromArgb(10, 255, 0), New Rectangle(0, 0, 1, 1), 0)
        ' Each channel is two uppercase hex digits, so 10 becomes "0A". The cell name adds "#".
        Assert.Equal("0AFF00", cell.getColorHexRGB())
        Assert.Equal("#0AFF00", cell.Cname)
    End Sub

    <Fact>
    Sub GenerateColorStaysWithinDLAndDC()
        Dim g As New GenoColor.GenoColor()
        Dim p As PaletteControl = NewPalette(PaletteStyle.Huge)
        Dim base As Color = Color.FromArgb(120, 100, 90)
        Dim L0, a0, b0, L, a, b As Double
        g.RGBtoCIE(base, L0, a0, b0)
        Dim cells As CellList = p.Cells
        g.GenerateColor(base, 10, 20, cells, 50, 0)
        For Each c As Cell In cells.Values
            g.RGBtoCIE(c.cColor, L, a, b)
            Assert.InRange(Math.Abs(L - L0), 0, 15 + 1)
            Assert.InRange(Math.Sqrt((a - a0) ^ 2 + (b - b0) ^ 2), 0, 20 + 2)
        Next
    End Sub
End Class
