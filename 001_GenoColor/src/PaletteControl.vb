Imports System.Runtime.Serialization.Formatters.Binary

Public Class PaletteControl
    Inherits System.Windows.Forms.UserControl

    'Events
    Public Event paletteControlEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    ''' <summary>
    ''' Each RaiseEvent in this class passes Nothing as the sender, so handlers cannot tell controls
    ''' apart by it; paletteLayoutChangeEvent and paletteCellMovedEvent also pass Nothing as e.
    ''' </summary>
    Public Event palettePreGenerateEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteGeneratedEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteNotifyEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteCellMovedEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteSelectCellEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteDoubleClickEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteLayoutChangeEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)
    Public Event paletteDragDropEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs)

    'fields
    Private _Firsts() As Integer = {8, 3, -1, -1, -1} 'first color idx in cell array when in mode : Patch16,Patch4,Slim,MxN,Huge
    ''' <summary>
    ''' This array, the one above and the one below are read by the style's integer value, so their
    ''' entries must stay in the order their comments list.
    ''' </summary>
    Private _Gaps() As Integer = {0, 0, 1, 5, 1} 'spacing in pixels in mode : Patch16,Patch4,Slim,MxN,Huge
    Private _CellSize() As Size = {New Size(40, 40), New Size(80, 100), New Size(17, 17), New Size(25, 25), New Size(30, 30)} 'cell size in mode : Patch16,Patch4,Slim,MxN,Huge
    ''' <summary>
    ''' Changing the custom row, column, size or gap values through the properties only sets
    ''' _customLayoutChangedFlag; the grid is rebuilt the next time Style is assigned.
    ''' </summary>
    Private _customM As Integer = 10 'Custom Cell rows
    Private _customN As Integer = 10 'Custom Cell columns
    Private _slimM As Integer = 17 'Slim cell rows
    Private _slimN As Integer = 5 'Slim cell columns
    Private _hugeM As Integer = 17 'Huge cell rows
    Private _hugeN As Integer = 30 'Huge cell columns
    ''' <summary>
    ''' Holds a clone made by SelectCell, not the list's own cell, so editing it does not change the
    ''' palette until GenerateColors copies its color back into the list.
    ''' </summary>
    Private _Current As Cell 'currently selected cell
    ''' <summary>
    ''' Position in _Cells of the selected cell; grid styles keep it across rebuilds and
    ''' regenerations, and MakePalette resets it to 0 only when the new layout has fewer cells.
    ''' </summary>
    Private _CurrentIdx As Integer 'currently selected cell idx
    Private _Cells As New CellList 'cell array
    ''' <summary>
    ''' Union of all cell rectangles; MakePalette sizes the control from it, and the layout-change
    ''' handler paints it white.
    ''' </summary>
    Private _PaletteRect As Rectangle 'palette drawing area
    Private n As Integer 'total rows count
    Private m As Integer 'total column count
    Private _Style As PaletteStyle = PaletteStyle.Patch16 'current palette style
    Private _dL As Integer = 50 'Lightness width (0 - 100)
    Private _dC As Integer = 50 'Chroma width (0 - 100)
    Private _Lightness As Integer = 50 '% points for base lightness
    Private _Chroma As Integer = 50 '% points for base chroma
    Private _clicked As Point 'storage for mouse position
    ''' <summary>
    ''' Set by MouseDown only when the press lands on a cell; MouseMove draws its trail only while
    ''' it is True, and Ctrl or any completed or cancelled release clears it.
    ''' </summary>
    Private _MouseHold As Boolean = False 'half  of a drag&drop operation flag (picked up)
    Private _StartP As Point 'Drag&Drop start point
    Private _EndP As Point 'Drag&Drop end point
    Private _customLayoutChangedFlag As Boolean = False 'flag for raising paletteLayoutChangeEvent wnen user changes layout settings
    ''' <summary>
    ''' Set by KeyDown while Ctrl is held and cleared by KeyUp; while set, mouse down, mouse up and
    ''' double click are ignored, and MouseClick toggles locks instead.
    ''' </summary>
    Private _ctrlPressed As Boolean = False 'flag if is true all mouse events are not processed
    'constructor
    Public Sub New(ByVal startStyle As PaletteStyle, ByVal startColor As Color)
        ' MakePalette runs before pColor is assigned: it generates once around the default color
        ' that the pColor getter creates when nothing is selected yet, and the pColor assignment
        ' then regenerates around startColor.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._Style = startStyle
        Me.MakePalette()
        Me.pColor = startColor
    End Sub

#Region "Properties"
    'Default palette layout style
    Public Property Style() As PaletteStyle
        Get
            Return _Style
        End Get
        Set(ByVal Value As PaletteStyle)
            ' Raising the layout event before MakePalette lets its handler paint over the old
            ' _PaletteRect while it still has the previous layout's size.
            If Me._Style <> Value Then
                Me._Style = Value
                RaiseEvent paletteLayoutChangeEvent(Nothing, Nothing)
            End If
            ' Assigning CustomMxN again after changing CellSize, Gaps, CellsRow or CellsColumn is
            ' how those settings take effect; the extra event clears the old area even though the
            ' style itself did not change.
            If Me._Style = PaletteStyle.CustomMxN And Me._customLayoutChangedFlag = True Then
                RaiseEvent paletteLayoutChangeEvent(Nothing, Nothing) 'to refresh palette size/spacing
                Me._customLayoutChangedFlag = False
            End If
            ' The palette is rebuilt and recolored on every assignment, including an assignment of
            ' the style already in use.
            MakePalette()
            Repaint()
        End Set
    End Property

    'layout base color
    Public Property pColor() As Color
        Get
            ' With no selection yet, a placeholder cell with color (128,128,255) and an empty
            ' rectangle is created, so the getter always has a color to return.
            If Me._Current Is Nothing Then
                Me._Current = New Cell(Color.FromArgb(128, 128, 255), New Rectangle(0, 0, 0, 0), 0)
            End If
            Return Me._Current.cColor
        End Get
        Set(ByVal Value As Color)
            If Me._Current Is Nothing Then
                Me._Current = New Cell(Color.FromArgb(128, 128, 255), New Rectangle(0, 0, 0, 0), 0)
            End If
            ' Rebuilding from ToArgb keeps only the ARGB value, so a named color such as Color.Red
            ' is stored as a plain ARGB color.
            Me._Current.cColor = Color.FromArgb(Value.ToArgb)
            ' GenerateColors reads this color back through the getter and writes it into the
            ' selected or centre cell, so the new base color appears in the palette itself.
            GenerateColors()
            Repaint()
        End Set
    End Property

    'Lightness width
    Public Property dL() As Integer
        Get
            Return _dL
        End Get
        Set(ByVal Value As Integer)
            ' Like dC, Lightness and Chroma, this value is only stored; it affects the palette the
            ' next time GenerateColors runs.
            _dL = Value
        End Set
    End Property

    'Chroma width
    Public Property dC() As Integer
        Get
            Return _dC
        End Get
        Set(ByVal Value As Integer)
            _dC = Value
        End Set
    End Property

    'Lightness
    Public Property Lightness() As Integer
        Get
            Return Me._Lightness
        End Get
        Set(ByVal Value As Integer)
            Me._Lightness = Value
        End Set
    End Property

    'Chroma
    Public Property Chroma() As Integer
        Get
            Return Me._Chroma
        End Get
        Set(ByVal Value As Integer)
            Me._Chroma = Value
        End Set
    End Property

    'custom layout cell size
    Public Property CellSize() As Integer
        Get
            Return Me._CellSize(PaletteStyle.CustomMxN).Width
        End Get
        Set(ByVal Value As Integer)
            ' Custom cells are always square, so both dimensions take the same value.
            Me._CellSize(PaletteStyle.CustomMxN).Width = Value
            Me._CellSize(PaletteStyle.CustomMxN).Height = Value
            Me._customLayoutChangedFlag = True
        End Set
    End Property

    'custom layout cell spacing
    Public Property Gaps() As Integer
        Get
            Return Me._Gaps(PaletteStyle.CustomMxN)
        End Get
        Set(ByVal Value As Integer)
            Me._Gaps(PaletteStyle.CustomMxN) = Value
            Me._customLayoutChangedFlag = True
        End Set
    End Property

    'custom layout rows
    Public Property CellsRow() As Integer
        Get
            Return Me._customM
        End Get
        Set(ByVal Value As Integer)
            Me._customM = Value
            Me._customLayoutChangedFlag = True
        End Set
    End Property

    'custom layout columns
    Public Property CellsColumn() As Integer
        Get
            Return Me._customN
        End Get
        Set(ByVal Value As Integer)
            Me._customN = Value
            Me._customLayoutChangedFlag = True
        End Set
    End Property

    'currently selected Cell
    Public ReadOnly Property Current() As Cell
        Get
            Return Me._Current
        End Get
    End Property

    'Cell array
    Public Property Cells() As CellList
        Get
            Return Me._Cells
        End Get
        Set(ByVal Value As CellList)
            ' The list is replaced as given, without a repaint or a check that _CurrentIdx still
            ' falls inside it.
            Me._Cells = Value
        End Set
    End Property
#End Region
    'builds the cells of the current style, lays them out and colors them round the base color
    Private Sub MakePalette()
        ' Cell size and gap are picked by the style's integer value; the 0 entries for the two
        ' patch styles in rows and cols are never read, because those styles have their own cases
        ' below.
        Dim sz As Size = Me._CellSize(CInt(Me._Style))
        Dim gap As Integer = Me._Gaps(CInt(Me._Style))
        Dim rows() As Integer = {0, 0, Me._slimM, Me._customM, Me._hugeM}
        Dim cols() As Integer = {0, 0, Me._slimN, Me._customN, Me._hugeN}

        ' A fresh list means every cell starts without its previous color, name or lock here;
        ' GenerateColors at the end recolors them.
        Me._Cells = New CellList
        Me._PaletteRect = New Rectangle(0, 0, 0, 0)
        Select Case Me._Style
            Case PaletteStyle.Patch16
                'ring of a 5x5 grid, the centre (index 8) fills the middle 3x3
                For r As Integer = 0 To 4
                    For c As Integer = 0 To 4
                        ' Border cells of the 5x5 grid are added row by row, and the centre is
                        ' added when the loop reaches row 2, column 2, after the 5 top cells, both
                        ' side cells of row 1 and the left cell of row 2; that makes it position
                        ' 8, matching _Firsts.
                        If r = 0 Or r = 4 Or c = 0 Or c = 4 Then
                            Me.addCell(New Rectangle(c * sz.Width, r * sz.Height, sz.Width, sz.Height), -1, -1)
                        ElseIf r = 2 And c = 2 Then
                            ' With 40-pixel cells the centre spans (40,40) to (160,160), and the
                            ' whole patch is 200 by 200 pixels.
                            Me.addCell(New Rectangle(sz.Width, sz.Height, 3 * sz.Width, 3 * sz.Height), -1, -1)
                        End If
                    Next
                Next
            Case PaletteStyle.Patch4
                'left, top middle, right, centre (over left and right), bottom middle
                For Each r As Rectangle In New Rectangle() {New Rectangle(0, 0, 160, 300), New Rectangle(160, 0, 80, 90), _
                    New Rectangle(240, 0, 160, 300), New Rectangle(80, 90, 240, 120), New Rectangle(160, 210, 80, 90)}
                    ' The centre rectangle from (80,90) to (320,210) overlaps the left and right
                    ' cells and is added fourth, at position 3, matching _Firsts; the union of all
                    ' five is 400 by 300.
                    Me.addCell(r, -1, -1)
                Next
            Case Else
                For r As Integer = 0 To rows(CInt(Me._Style)) - 1
                    For c As Integer = 0 To cols(CInt(Me._Style)) - 1
                        ' Cells sit at multiples of cell size plus gap; for Slim, 17-pixel cells
                        ' with a 1-pixel gap put column 4 at x = 72 and row 16 at y = 288, so the
                        ' 5 by 17 grid is 89 by 305 pixels.
                        Me.addCell(New Rectangle(c * (sz.Width + gap), r * (sz.Height + gap), sz.Width, sz.Height), r, c)
                    Next
                Next
        End Select
        ' The control takes exactly the palette's size, so there is no margin around the cells.
        Me.Size = Me._PaletteRect.Size
        If Me._CurrentIdx >= Me._Cells.Count Then Me._CurrentIdx = 0
        Me.GenerateColors()
    End Sub

    ''' <summary>
    ''' Each new cell starts white, takes the next position in insertion order as its index and is
    ''' keyed by its top-left corner as text; patch styles pass -1 for row and column.
    ''' </summary>
    Private Sub addCell(ByVal r As Rectangle, ByVal row As Integer, ByVal col As Integer)
        Dim c As New Cell(Color.White, r, Me._Cells.Count)
        c.row = row
        c.col = col
        Me._Cells.Add(r.Location.ToString(), c)
        ' Starting the union from an empty rectangle at the origin works because every layout
        ' begins at (0,0).
        Me._PaletteRect = Rectangle.Union(Me._PaletteRect, r)
    End Sub

    Public Sub GenerateColors()

        ' Reading pColor first also creates the placeholder selection if none exists, which the
        ' next line depends on.
        Dim tmpColor As Color = Me.pColor
        Dim e As paletteControlEventArgs = New paletteControlEventArgs(Me._Current.cColor)

        RaiseEvent palettePreGenerateEvent(Nothing, e)

        ' The generator receives the current list, with its lock flags, and returns the recolored
        ' list, which replaces _Cells.
        Me._Cells = CType(New GenoColor().GenerateColor(Me._Current.cColor, Me._dL, Me._dC, Me._Cells, Me._Lightness, Me._Chroma), CellList)
        ' Grid styles write the base color back into the selected position and reselect it, so
        ' regeneration keeps the selection where it was; patch styles put it into the centre cell
        ' and select that.
        If Me.Style = PaletteStyle.CustomMxN Or Me.Style = PaletteStyle.Slim Or Me.Style = PaletteStyle.Huge Then
            Me._Cells.SetColor(Me._CurrentIdx, tmpColor)
            Me.SelectCell(CType(Me._Cells.GetCell(Me._CurrentIdx), Cell))
        Else
            Me._Cells.SetColor(Me._Firsts(CInt(Me.Style)), tmpColor)
            Me.SelectFirstCell()
        End If

        RaiseEvent paletteGeneratedEvent(Nothing, e)
    End Sub


    ''' <summary>
    ''' A Nothing cell leaves the selection unchanged and raises no event.
    ''' </summary>
    Private Sub SelectCell(ByVal c As Cell)
        If c Is Nothing Then
            Exit Sub
        End If
        Dim e As paletteControlEventArgs = New paletteControlEventArgs(c.cColor)
        ' Storing a clone detaches the selection from the list, so swaps and regeneration replace
        ' list cells without altering _Current.
        Me._Current = CType(c.clone(), Cell)
        ' The position is found by matching top-left corners against every list cell; when none
        ' matches, _CurrentIdx keeps its previous value.
        For idx As Integer = 0 To Me._Cells.Count - 1
            If CType(Me._Cells.GetCell(idx).rect.location, Point) = Me._Current.Rect.Location Then
                Me._CurrentIdx = idx
                Console.WriteLine(CStr(idx) + " selected")
            End If
        Next
        RaiseEvent paletteSelectCellEvent(Nothing, e)
    End Sub

    Private Sub SelectFirstCell()
        ' Grid styles have -1 in _Firsts and reselect the stored position; patch styles select
        ' their fixed centre.
        If Me._Firsts(CInt(Me._Style)) < 0 Then
            Me.SelectCell(CType(Me._Cells.GetCell(Me._CurrentIdx), Cell))
        Else
            Me.SelectCell(CType(Me._Cells.GetCell(Me._Firsts(CInt(Me._Style))), Cell))
        End If

    End Sub


    Public Function lockCurrent() As Boolean
        Dim tCell As Cell

        If Me._Current Is Nothing Then
            Return False
        End If
        Console.WriteLine("Lock/Unlock " + CStr(Me._Current.index))
        tCell = CType(Me._Cells.GetCell(Me._Current.index), Cell)
        ' In patch styles the centre cell cannot be locked; grid styles have -1 here, so any of
        ' their cells toggles. The result is False whether or not the flag changed.
        If tCell.index <> Me._Firsts(CInt(Me.Style)) Then
            tCell.isLocked = Not tCell.isLocked
        End If
        Return False
    End Function

    'deprecated
    Public Sub redrawPalette()
        Dim oldN As Integer
        ' The old list is kept so that names, colors and locks can be copied into the rebuilt one
        ' by position.
        Dim oldCells As CellList = Me._Cells
        oldN = oldCells.Count
        Me.MakePalette()

        ' Only the first min(old, new) positions are copied; going from Huge (510 cells) to Slim
        ' (85 cells) copies 85 and drops the rest.
        If Me._Cells.Count < oldN Then oldN = Me._Cells.Count

        ' Reassigning the current color regenerates the new layout around it before the old values
        ' overwrite the matching positions.
        Me.pColor = Me._Current.cColor 'Added to restore current cell and keeps 1st color intact
        For i As Integer = 0 To oldN - 1

            Dim c As Cell = CType(Me._Cells.GetCell(i), Cell)

            Console.WriteLine("redrawing cell #" + CStr(i))
            c.Cname = CStr(oldCells.GetCell(i).Cname)

            c.cColor = CType(oldCells.GetCell(i).cColor, Color)
            c.isLocked = CBool(oldCells.GetCell(i).isLocked)
        Next i
        Me.Repaint()
    End Sub

    Public Function Repaint() As Graphics
        ' Draws directly on the control's screen surface outside a Paint event, so changes show at
        ' once.
        Using g As Graphics = Me.CreateGraphics
            Console.WriteLine("repaint")
            Return Repaint(g)
        End Using
    End Function

    Private Function Repaint(ByVal g As Graphics) As Graphics
        Dim c As Cell
        Dim clr As Color
        Dim borderPen As Pen
        Dim r As Rectangle

        'Draw cells
        For Each cellNum As String In Me._Cells.Keys

            ' Cells are filled in key order; where the Patch4 centre overlaps its neighbours,
            ' whichever is filled later covers the shared area.
            c = CType(Me._Cells.Item(cellNum), Cell)
            Using br As New SolidBrush(c.cColor)
                g.FillRectangle(br, c.Rect)
            End Using

        Next

        'Draw selected cell border
        If Me._Current IsNot Nothing Then
            r = Me._Current.Rect
            clr = Me._Current.cColor
            Dim r1, g1, b1, l As Integer

            r1 = clr.R
            g1 = clr.G
            b1 = clr.B

            l = 0
            ' Int(127.5) is 127, so a channel counts as bright from 128 up.
            If r1 > Int(127.5) Then l = l + 1
            If g1 > Int(127.5) Then l = l + 1
            If b1 > Int(127.5) Then l = l + 1

            ' Two or more bright channels darken the border to two thirds, so (210,180,60) becomes
            ' (140,120,40); otherwise each channel moves halfway to 255, and black gives 127.5,
            ' which the Integer assignment rounds to even, 128.
            If l >= 2 Then
                r1 = r1 * 2 / 3
                g1 = g1 * 2 / 3
                b1 = b1 * 2 / 3
            Else
                r1 = r1 + (255 - r1) / 2
                g1 = g1 + (255 - g1) / 2
                b1 = b1 + (255 - b1) / 2
            End If
            borderPen = New Pen(Color.FromArgb(r1, g1, b1), 2)
            If Me._Style = PaletteStyle.Patch4 Then
                Select Case Me._Current.index
                    Case 0
                        ' The 2-pixel lines are set one pixel in so the border stays inside the
                        ' cell; for the left cell the outline also follows the centre rectangle's
                        ' top, left edge and bottom between x 80 and 160, because the centre
                        ' overlaps the cell's right part.
                        g.DrawLine(borderPen, r.Left + 1, r.Top + 1, r.Left + 1, r.Bottom - 1)
                        g.DrawLine(borderPen, r.Left, r.Top + 1, r.Right - 1, r.Top + 1)
                        g.DrawLine(borderPen, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                        g.DrawLine(borderPen, r.Right - 1, r.Top, r.Right - 1, 90)
                        g.DrawLine(borderPen, 80, 90 - 1, 160, 90 - 1)
                        g.DrawLine(borderPen, 79, 90 - 2, 79, 210 + 2)
                        g.DrawLine(borderPen, 80, 210 + 1, 160, 210 + 1)
                        g.DrawLine(borderPen, r.Right - 1, 210, r.Right - 1, r.Bottom)
                    Case 1
                        g.DrawLine(borderPen, r.Left + 1, r.Top + 1, r.Left + 1, r.Bottom - 1)
                        g.DrawLine(borderPen, r.Left, r.Top + 1, r.Right - 1, r.Top + 1)
                        g.DrawLine(borderPen, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                        g.DrawLine(borderPen, r.Right - 1, r.Top, r.Right - 1, r.Bottom)
                    Case 2
                        ' The right cell's outline likewise runs along the centre's top and bottom
                        ' between x 240 and 320 and down the centre's right edge, leaving out the
                        ' overlapped part.
                        g.DrawLine(borderPen, r.Left + 1, r.Top + 1, r.Left + 1, 90)
                        g.DrawLine(borderPen, r.Left, 90 - 1, 322, 90 - 1)
                        g.DrawLine(borderPen, 321, 90 - 1, 321, 90 - 1 + 120 + 2)
                        g.DrawLine(borderPen, r.Left, 210 + 1, 322, 210 + 1)
                        g.DrawLine(borderPen, r.Left + 1, 210 + 1, r.Left + 1, r.Bottom)
                        g.DrawLine(borderPen, r.Left, r.Top + 1, r.Right - 1, r.Top + 1)
                        g.DrawLine(borderPen, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                        g.DrawLine(borderPen, r.Right - 1, r.Top, r.Right - 1, r.Bottom)
                    Case 3
                        g.DrawLine(borderPen, r.Left + 1, r.Top + 1, r.Left + 1, r.Bottom - 1)
                        g.DrawLine(borderPen, r.Left, r.Top + 1, r.Right - 1, r.Top + 1)
                        g.DrawLine(borderPen, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                        g.DrawLine(borderPen, r.Right - 1, r.Top, r.Right - 1, r.Bottom)
                    Case 4
                        g.DrawLine(borderPen, r.Left + 1, r.Top + 1, r.Left + 1, r.Bottom - 1)
                        g.DrawLine(borderPen, r.Left, r.Top + 1, r.Right - 1, r.Top + 1)
                        g.DrawLine(borderPen, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                        g.DrawLine(borderPen, r.Right - 1, r.Top, r.Right - 1, r.Bottom)
                End Select
            Else
                g.DrawLine(borderPen, r.Left + 1, r.Top + 1, r.Left + 1, r.Bottom - 1)
                g.DrawLine(borderPen, r.Left, r.Top + 1, r.Right - 1, r.Top + 1)
                g.DrawLine(borderPen, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
                g.DrawLine(borderPen, r.Right - 1, r.Top, r.Right - 1, r.Bottom)
            End If
            borderPen.Dispose()
        End If

        'Draw locked cell marker
        Dim lockPen As Pen
        ' The marker pen takes the opposite of the cell's darkest channel: a smallest channel of
        ' 127 or more gives black, so (200,180,130) gets black and (250,250,20) gets white.
        For Each c In Me._Cells.Values

            Dim r1, g1, b1 As Integer

            clr = c.cColor
            r1 = clr.R
            g1 = clr.G
            If g1 < r1 Then r1 = g1
            b1 = clr.B
            If b1 < r1 Then r1 = b1

            If r1 >= Int(127.5) Then
                r1 = 0
            Else
                r1 = 255
            End If

            lockPen = New Pen(Color.FromArgb(r1, r1, r1), 1)

            If c.isLocked = True Then
                r = c.Rect
                ' Slim cells are only 17 pixels, so the marker shrinks to 4 by 4, centred at
                ' offset Int(17/2) - 2 = 6.
                If Me._Style = PaletteStyle.Slim Then
                    r.Height = 4
                    r.Width = 4
                    r.X = CInt(c.Rect.X + Int(c.Rect.Width / 2) - Int(r.Width / 2))
                    r.Y = CInt(c.Rect.Y + Int(c.Rect.Height / 2) - Int(r.Height / 2))
                ElseIf Me._Style = PaletteStyle.Patch4 Then
                    r.Height = 8
                    r.Width = 8
                    ' The left and right Patch4 cells put the marker at one third and two thirds
                    ' of their width, so it lands outside the centre overlap: the left marker
                    ' starts at x 53 - 4 = 49 and the right at 240 + 106 - 4 = 342.
                    Select Case c.index
                        Case 0
                            r.X = CInt(c.Rect.X + Int(c.Rect.Width / 3) - Int(r.Width / 2))
                            r.Y = CInt(c.Rect.Y + Int(c.Rect.Height / 2) - Int(r.Height / 2))
                        Case 1
                            r.X = CInt(c.Rect.X + Int(c.Rect.Width / 2) - Int(r.Width / 2))
                            r.Y = CInt(c.Rect.Y + Int(c.Rect.Height / 2) - Int(r.Height / 2))
                        Case 2
                            r.X = CInt(c.Rect.X + Int(c.Rect.Width * 2 / 3) - Int(r.Width / 2))
                            r.Y = CInt(c.Rect.Y + Int(c.Rect.Height / 2) - Int(r.Height / 2))
                        Case 3
                            r.X = CInt(c.Rect.X + Int(c.Rect.Width / 2) - Int(r.Width / 2))
                            r.Y = CInt(c.Rect.Y + Int(c.Rect.Height / 2) - Int(r.Height / 2))
                        Case 4
                            r.X = CInt(c.Rect.X + Int(c.Rect.Width / 2) - Int(r.Width / 2))
                            r.Y = CInt(c.Rect.Y + Int(c.Rect.Height / 2) - Int(r.Height / 2))
                    End Select
                Else
                    r.Height = 8
                    r.Width = 8
                    r.X = CInt(c.Rect.X + Int(c.Rect.Width / 2) - Int(r.Width / 2))
                    r.Y = CInt(c.Rect.Y + Int(c.Rect.Height / 2) - Int(r.Height / 2))
                End If

                g.DrawEllipse(lockPen, r)
            End If
            lockPen.Dispose()
        Next

        Return g
    End Function

    'Events

    'Regenerates the palette from the current cell on left double click
    Private Sub PaletteControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        Dim mea As MouseEventArgs
        If _ctrlPressed = True Then Exit Sub
        ' The event arguments are cast to MouseEventArgs to read the button; a right double click
        ' does nothing.
        mea = CType(e, MouseEventArgs)
        If mea.Button = Windows.Forms.MouseButtons.Right Then
        Else
            If mea.Button = Windows.Forms.MouseButtons.Left Then
                Dim e1 As paletteControlEventArgs = New paletteControlEventArgs(Me._Current.cColor)
                RaiseEvent paletteDoubleClickEvent(Nothing, e1)
                ' Regenerating after the event makes the selected cell's color the new base, since
                ' GenerateColors reads it through pColor.
                Me.GenerateColors()
            End If
        End If
    End Sub

    'repaint
    Private Sub PaletteControl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Me.Repaint()
    End Sub

    'capture pressing arrow keys
    Private Sub PaletteControl_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        'reset "ctrl pressed" flag to false if ctrl is unset
        If e.Control = False Then _ctrlPressed = False
        ' Arrow keys only move cells in the grid styles; the patch layouts have no row and column
        ' order.
        If Me._Style = PaletteStyle.Patch16 Or Me._Style = PaletteStyle.Patch4 Then
            Exit Sub
        End If
        Dim tmpN As Integer
        Dim tmpM As Integer
        ' cur is the selection as it was before any swap, so the target positions below are
        ' computed from its old index, row and column.
        Dim cur As Cell = Me._Current
        Select Case Me._Style

            Case PaletteStyle.CustomMxN
                tmpN = Me._customN
                tmpM = Me._customM

            Case PaletteStyle.Slim
                tmpN = Me._slimN
                tmpM = Me._slimM

            Case PaletteStyle.Huge
                tmpN = Me._hugeN
                tmpM = Me._hugeM

            Case Else
                Exit Sub

        End Select

        Select Case e.KeyData
            Case Keys.Up
                If cur.row = 0 Then Exit Sub
                Dim idx As Integer = 0
                Dim prev As Integer = cur.index
                ' Moving up is a run of N adjacent swaps that carries the cell back one full row
                ' while the cells in between shift forward by one; with 5 columns, position 12
                ' swaps through 11, 10, 9 and 8 and ends at 7.
                While idx < tmpN
                    Me.swapCells(CType(Me._Cells.GetCell(prev), Cell), CType(Me._Cells.GetCell(prev - 1), Cell))
                    prev -= 1
                    idx += 1
                End While
                Me.SelectCell(CType(Cells.GetCell(cur.index - tmpN), Cell))
            Case Keys.Down
                ' Down mirrors Up with forward swaps; a cell in the last row cannot move down.
                If cur.row = tmpM - 1 Then Exit Sub
                Dim idx As Integer = 0
                Dim next1 As Integer = cur.index
                While idx < tmpN
                    Me.swapCells(CType(Me._Cells.GetCell(next1), Cell), CType(Me._Cells.GetCell(next1 + 1), Cell))
                    next1 += 1
                    idx += 1
                End While
                Me.SelectCell(CType(Cells.GetCell(cur.index + tmpN), Cell))
            Case Keys.Left
                ' Left and Right swap with the neighbour only, wrapping to the end of the previous
                ' row or the start of the next; only the very first cell cannot move left, and
                ' only the very last cannot move right.
                If cur.col = 0 And cur.row = 0 Then Exit Sub
                If cur.col = 0 Then
                    Me.swapCells(CType(Me._Cells.GetCell(cur.row - 1, tmpN - 1), Cell), CType(Me._Cells.GetCell(cur.row, cur.col), Cell))
                    Me.SelectCell(CType(Me._Cells.GetCell(cur.row - 1, tmpN - 1), Cell))
                Else
                    Me.swapCells(CType(Me._Cells.GetCell(cur.row, cur.col - 1), Cell), CType(Me._Cells.GetCell(cur.row, cur.col), Cell))
                    Me.SelectCell(CType(Me._Cells.GetCell(cur.row, cur.col - 1), Cell))
                End If
            Case Keys.Right
                If cur.col = tmpN - 1 And cur.row = tmpM - 1 Then Exit Sub
                If cur.col = tmpN - 1 Then
                    Me.swapCells(CType(Me._Cells.GetCell(cur.row + 1, 0), Cell), CType(Me._Cells.GetCell(cur.row, cur.col), Cell))
                    Me.SelectCell(CType(Me._Cells.GetCell(cur.row + 1, 0), Cell))
                Else
                    Me.swapCells(CType(Me._Cells.GetCell(cur.row, cur.col + 1), Cell), CType(Me._Cells.GetCell(cur.row, cur.col), Cell))
                    Me.SelectCell(CType(Me._Cells.GetCell(cur.row, cur.col + 1), Cell))
                End If
            Case Else
                Exit Sub
        End Select
        Me.Repaint()
    End Sub

    ''' <summary>
    ''' The two clones trade rectangle, row, column and index, so colors, names and lock flags
    ''' change places while every grid slot keeps its position and key; ByRef hands the caller the
    ''' new objects, which is how a drag's start variable comes to refer to the moved cell at its
    ''' new place.
    ''' </summary>
    Private Sub swapCells(ByRef c1 As Cell, ByRef c2 As Cell)
        Dim tc1 As Cell = CType(c1.clone, Cell)
        Dim tc2 As Cell = CType(c2.clone, Cell)


        With tc1
            .Rect = c2.Rect
            .row = c2.row
            .col = c2.col
            .index = c2.index
        End With

        With tc2
            .Rect = c1.Rect
            .row = c1.row
            .col = c1.col
            .index = c1.index
        End With

        c1 = tc1
        c2 = tc2
        With Me._Cells
            ' Each location key is removed and added back with the cell that now sits there; both
            ' removals come first, so neither Add meets a key still in use.
            .Remove(tc1.Rect.Location.ToString)
            .Remove(tc2.Rect.Location.ToString)
            .Add(tc1.Rect.Location.ToString, tc1)
            .Add(tc2.Rect.Location.ToString, tc2)
        End With

        RaiseEvent paletteCellMovedEvent(Nothing, Nothing)
    End Sub

    'Saves palette to .ncf file
    Public Function saveToFile(ByVal filename As String) As Boolean
        ' An empty name returns False without creating a file; FileMode.Create overwrites an
        ' existing file.
        If filename = "" Then Return False
        Dim FS As New System.IO.FileStream(filename, System.IO.FileMode.Create)
        Dim BF As New BinaryFormatter
        Dim ct As Hashtable = New Hashtable

        'copy cell array to hashtable (location,cell object)
        Dim c As Cell
        For Each c In Me._Cells.Values
            ' Cells are keyed by their top-left corner as text, and the extra "layout" entry holds
            ' the style; loadFromFile reads both back.
            ct.Add(c.Rect.Location.ToString(), c)
        Next
        ct.Add("layout", Me.Style)

        'serialize the hashtable to file
        BF.Serialize(FS, ct)
        FS.Close()
        Return True
    End Function

    'loads palette from .ncf file
    Public Function loadFromFile(ByVal filename As String) As Boolean
        Dim ct As Hashtable

        'if file does not exists or no file is selected
        If Dir(filename) = "" Or filename = "" Then
            ' Dir returns no name when no file matches, so both a missing file and an empty name
            ' end here with a message.
            MsgBox("File not found!", MsgBoxStyle.Critical)
            Return False
        End If

        Dim FS As New System.IO.FileStream(filename, System.IO.FileMode.Open)
        Dim BF As New BinaryFormatter
        ' The binder maps the stream's type names to the five types a saved palette contains, and
        ' any other name makes Deserialize throw, which the Catch below reports.
        BF.Binder = New NcfBinder
        ct = New Hashtable
        'deserialize file to hashtable
        Try
            ct = CType(BF.Deserialize(FS), Hashtable)
        Catch ex As Exception
            FS.Close()
            MsgBox(ex.ToString)
            Return False
        End Try
        FS.Close()

        'set layout style and create a new cell list
        Me.Style = CType(ct.Item("layout"), PaletteStyle)
        ' Setting Style above rebuilds and regenerates a palette of that layout and raises its
        ' events; the loaded cells then replace that list entirely.
        Me._Cells = New CellList

        Try
            'copy cells from hashtable to cell list
            Dim c As Object

            For Each c In ct.Values
                ' The type name check skips the "layout" entry, whose value is a PaletteStyle, and
                ' keeps only entries whose full type name is GenoColor.Cell.
                If c.GetType().ToString = "GenoColor.Cell" Then
                    Me._Cells.Add(c.Rect.Location.ToString(), c)
                End If
            Next

            'select the 1st color as loaded, without generating again
            Me.SelectFirstCell()
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False

        End Try

    End Function

    'saves palette img to file
    Public Sub saveAsImage(ByVal out As String, ByVal format As System.Drawing.Imaging.ImageFormat)
        Dim r As Rectangle = Me.ClientRectangle
        ' The bitmap has the control's client size; the cells, the selection border and the lock
        ' markers are drawn on a white background.
        Dim img As Bitmap = New Bitmap(r.Width, Me.ClientRectangle.Height)
        Dim g As Graphics = Graphics.FromImage(img)

        g.Clear(Color.White)
        Me.Repaint(g)
        g.Dispose()
        Try
            img.Save(out, format)
        Finally
            img.Dispose()
        End Try
    End Sub

    'exports palette to SolidWorks color palette file (.ccs)
    Public Sub toSWPalette(ByVal path As String, ByVal name As String)
        ' Every swatch entry written below shares these fixed optical values.
        Dim Ambient As String = Decimal.Round(1D, 6).ToString
        Dim Transparency As String = Decimal.Round(0D, 6).ToString
        Dim Diffuse As String = Decimal.Round(1D, 6).ToString
        Dim Specularity As String = Decimal.Round(1D, 6).ToString
        Dim Shininess As String = Decimal.Round(0.3D, 6).ToString
        Dim Emission As String = Decimal.Round(0D, 6).ToString
        Dim tmp As String
        Dim i As Integer

        MsgBox("SolidWorks palette must contain 40 colors exactly. Only the 1st 40 colors will be written, if less than 40 colors then some colors will be repeated.", MsgBoxStyle.Exclamation)

        tmp = "<?xml version=""1.0""?>" + Environment.NewLine
        ' WriteAllText starts a new file, replacing any existing one, and each later part is
        ' appended to it.
        System.IO.File.WriteAllText(path, tmp)

        tmp = "<ColorSwatch xmlns=""http://www.solidworks.com/sldcolorswatch"" DisplayName =""" + name + """>" + Environment.NewLine
        System.IO.File.AppendAllText(path, tmp)

        For i = 1 To 40
            ' Positions wrap with Mod, so a 17-cell Patch16 palette fills entries 18 to 34 with
            ' cells 0 to 16 again and entries 35 to 40 with cells 0 to 5; an empty list makes Mod
            ' divide by zero.
            Dim idx As Integer = ((i - 1) Mod Me._Cells.Count)
            tmp = "    <Color RGB=""" + CType(Me._Cells.GetCell(idx), Cell).getColorHexRGB + """>" + Environment.NewLine
            System.IO.File.AppendAllText(path, tmp)
            tmp = "        <Optical Ambient=""" + Ambient + """ Transparency=""" + Transparency + """ Diffuse=""" + Diffuse + """ Specularity=""" + Specularity + """ Shininess=""" + Shininess + """ Emission=""" + Emission + """/>" + Environment.NewLine
            System.IO.File.AppendAllText(path, tmp)
            tmp = "    </Color>" + Environment.NewLine
            System.IO.File.AppendAllText(path, tmp)
        Next

        tmp = "</ColorSwatch>" + Environment.NewLine
        System.IO.File.AppendAllText(path, tmp)
    End Sub

    'exports palette to .aco file (Adobe Photoshop/Illustrator color swatch format)
    Public Sub toACO(ByVal fileName As String)
        Dim clrVal As Short
        Dim FN As Integer = FreeFile()

        'Open the file for writing; binary mode does not truncate, so an older file goes first
        System.IO.File.Delete(fileName)
        FileOpen(FN, fileName, OpenMode.Binary)

        Dim version As Integer
        Dim clrCount As Integer
        Dim nameEncoding As System.Text.Encoding = System.Text.Encoding.BigEndianUnicode

        'rgb colors
        version = 1
        ' FilePut writes numbers low byte first, so the version and the count pass through
        ' FlipWord to be stored high byte first.
        FilePut(FN, FlipWord(version))

        'number of colors
        clrCount = Me._Cells.Count()
        ' Only the low 16 bits of the count survive FlipWord.
        FilePut(FN, FlipWord(clrCount))

        Dim i As Integer
        Dim nameChars() As Char

        'each color in RGB16 (48 bit value: r16,g16,b16)
        For i = 0 To clrCount - 1
            'rgb16
            clrVal = 0
            FilePut(FN, clrVal)

            'Red
            clrVal = CType(Me._Cells.GetCell(i), Cell).cColor.R
            ' Filling both bytes with the channel scales it to 16 bits (200 gives bytes C8 C8,
            ' 51400 unsigned), and because both bytes are equal the word reads the same in either
            ' byte order, so no flip is needed; the zero words likewise.
            FilePut(FN, (clrVal << 8) Or clrVal)

            'Green
            clrVal = CType(Me._Cells.GetCell(i), Cell).cColor.G
            FilePut(FN, (clrVal << 8) Or clrVal)

            'Blue
            clrVal = CType(Me._Cells.GetCell(i), Cell).cColor.B
            FilePut(FN, (clrVal << 8) Or clrVal)

            'space
            clrVal = 0
            FilePut(FN, clrVal)
        Next

        'write color names per color
        version = 2
        ' The second section repeats every color in the same order as the first and adds its name.
        FilePut(FN, FlipWord(version))

        'number of colors
        FilePut(FN, FlipWord(clrCount))

        'color swatch data RGB16
        For i = 0 To clrCount - 1
            'rgb16
            clrVal = 0
            FilePut(FN, clrVal)

            'Red
            clrVal = CType(Me._Cells.GetCell(i), Cell).cColor.R
            FilePut(FN, (clrVal << 8) Or clrVal)

            'Green
            clrVal = CType(Me._Cells.GetCell(i), Cell).cColor.G
            FilePut(FN, (clrVal << 8) Or clrVal)

            'Blue
            clrVal = CType(Me._Cells.GetCell(i), Cell).cColor.B
            FilePut(FN, (clrVal << 8) Or clrVal)

            'space
            clrVal = 0
            FilePut(FN, clrVal)

            'next two bytes doesn't have to bedefined at all, but if are they do not follow it breaks file
            FilePut(FN, clrVal)

            'raw text of cname
            nameChars = CType(Me._Cells.GetCell(i), Cell).Cname.ToCharArray
            ' The length counts UTF-16 units including one terminating zero, which is written
            ' after the name; a 4-character name gives 5.
            FilePut(FN, FlipWord(CType(Me._Cells.GetCell(i), Cell).Cname.Length + 1))
            ' BigEndianUnicode writes the name's UTF-16 units high byte first, the same order as
            ' the count words.
            FilePut(FN, nameEncoding.GetBytes(nameChars))

            ' This zero word ends the name, matching the +1 in the length.
            FilePut(FN, clrVal)

        Next i

        'Close the file
        FileClose(FN)
    End Sub
    Private Function FlipWord(ByVal inWord As Integer) As Short
        ' Swaps the two low bytes and drops anything above them: 1 becomes 256, and 255 becomes
        ' 65280, which exceeds Short.MaxValue and is lowered by 65536 to -256, so CShort does not
        ' overflow and the bit pattern is kept.
        Dim flipped As Integer = ((inWord And &HFF) * 256 Or ((inWord And &HFF00) \ 256 And &HFF))
        If flipped > Short.MaxValue Then flipped -= 65536
        Return CShort(flipped)
    End Function

    Private Sub HSVtoRGB(ByVal h As Integer, ByVal s As Integer, ByVal v As Integer, ByRef r As Integer, ByRef g As Integer, ByRef b As Integer)
        If s = 0 Then
            'achromatic (grey)
            r = v
            g = v
            b = v
        End If

    End Sub
    'Drag&Drop event handlers
    Private Sub PaletteControl_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Nothing is drawn unless a drag started on a cell.
        If Me._MouseHold = False Then Exit Sub
        Dim r As New Rectangle(e.X, e.Y, 2, 2)
        Dim rc As New Rectangle(e.X, e.Y, 1, 1)

        'clean a previously painted mouse pointer pos.
        'paint mouse pointer pos. pattern
        'dirty hack
        Using g As Graphics = Me.CreateGraphics, b1 As New SolidBrush(Color.White), b2 As New SolidBrush(Color.Gray)
            ' The white 2x2 square with a gray pixel marks the pointer path; these marks stay
            ' until the control is redrawn.
            g.FillRectangle(b1, r)
            g.FillRectangle(b2, rc)
        End Using
    End Sub

    Private Sub PaletteControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If Me._ctrlPressed = True Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub

        Dim mouseOver As Boolean = False
        Dim c As Cell
        ' A press counts only when it falls on a cell, so a drag never starts from a gap or from
        ' outside the palette.
        For Each c In Me._Cells.Values
            If c.Rect.Contains(e.Location) = True Then
                mouseOver = True
                Exit For
            End If
        Next
        If mouseOver = False Then Exit Sub
        Me._MouseHold = True
        Me._StartP = e.Location
        ' Focus makes later key events (Ctrl, arrows, Esc) reach this control.
        Me.Focus()
    End Sub

    Private Sub PaletteControl_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If Me._ctrlPressed = True Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Me._MouseHold = False Then Exit Sub
            ' A release outside the control cancels the drag; Refresh repaints the whole control
            ' and removes the trail.
            If e.X < 0 Or e.Y < 0 Or e.X > Width Or e.Y > Height Then
                Me.Refresh()
                Me._MouseHold = False
                Exit Sub
            End If

            Dim startC, endC As Cell
            Dim startRect, endRect As Rectangle
            'check for valid release position
            Dim mouseOver As Boolean = False
            Dim c As Cell
            For Each c In Me._Cells.Values
                If c.Rect.Contains(e.Location) = True Then
                    mouseOver = True
                    Exit For
                End If
            Next
            'if release pos is not valid exit method and refresh
            If mouseOver = False Then
                Me.Refresh()
                Me._MouseHold = False
                Exit Sub
            End If
            'if release pos is valid continue button up operations
            Me._MouseHold = False
            Me._EndP = e.Location

            startC = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)
            endC = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)

            Dim i, j As Integer

            'if start pos is within valid cell then set it as drag&drop start cell
            For Each c In Me._Cells.Values
                ' The first cell in enumeration order whose rectangle contains the point wins; if
                ' none does, a placeholder with index -1 and a 1x1 rectangle at the origin is
                ' used.
                If c.Rect.Contains(Me._StartP) = True Then
                    startRect = c.Rect
                    startC = c
                    Exit For
                Else
                    startRect = New Rectangle(0, 0, 1, 1)
                    startC = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)
                End If
            Next
            'if end pos is within valid cell then set it as drag&drop end cell
            For Each c In Me._Cells.Values
                If c.Rect.Contains(Me._EndP) = True Then
                    endRect = c.Rect
                    endC = c
                    Exit For
                Else
                    endRect = New Rectangle(0, 0, 1, 1)
                    endC = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)
                End If
            Next

            'On Patch4 since center cell has bigger cell width/height
            'this will block surounding cells selection
            'so enforce that center cell can be selected 
            'and also it can be dragged
            If Me.Style = PaletteStyle.Patch4 Then
                Dim c1 As Cell = CType(Me._Cells.GetCell(Me._Firsts(CInt(Me.Style))), Cell)
                If c1.Rect.Contains(Me._StartP) Then
                    startC = c1
                    startRect = c1.Rect
                End If
                If c1.Rect.Contains(Me._EndP) Then
                    endC = c1
                    endRect = c1.Rect
                End If
            End If

            ' Equal rectangles mean press and release on the same cell, which is a click;
            ' different rectangles mean a drop onto another cell.
            If startRect = endRect Then
                'possible click operation; search for valid cell

                Select Case Me._Style

                    ' The grid styles look up the cell under the release point by position; the
                    ' release check above has ensured that some cell contains that point.
                    Case PaletteStyle.CustomMxN

                        For i = 0 To Me._Cells.Count - 1
                            Dim cc As Cell = CType(Me._Cells.GetCell(i), Cell)
                            If cc.Rect.Contains(e.Location) Then
                                startC = cc
                                Exit For
                            Else
                                'if no valid cell, then set current cell to invalid
                                startC = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)
                            End If
                        Next
                    Case PaletteStyle.Slim

                        For j = 0 To Me._Cells.Count - 1
                            Dim cc As Cell = CType(Me._Cells.GetCell(j), Cell)
                            If cc.Rect.Contains(e.Location) Then
                                startC = cc
                                Exit For
                            Else
                                endC = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)
                            End If
                        Next
                    Case PaletteStyle.Huge
                        'same as slim
                        For j = 0 To Me._Cells.Count - 1
                            Dim cc As Cell = CType(Me._Cells.GetCell(j), Cell)
                            If cc.Rect.Contains(e.Location) Then
                                startC = cc
                                Exit For
                            Else
                                endC = New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)
                            End If
                        Next

                    ' Patch16 keeps the start cell found from the press point.
                    Case PaletteStyle.Patch16
                        'do nothing
                    Case PaletteStyle.Patch4
                        ' For Patch4 a click inside the centre selects the centre, even where it
                        ' overlaps a neighbour.
                        Dim c1 As Cell = CType(Me._Cells.GetCell(Me._Firsts(CInt(Me.Style))), Cell)
                        If c1.Rect.Contains(e.Location) Then
                            startC = c1
                        End If

                End Select


                If startC IsNot Nothing Then
                    Me.SelectCell(startC)
                    Me._clicked = e.Location
                End If
            Else

                'possible drag&drop operation
                Me.swapCells(startC, endC)

                Dim e1 As paletteControlEventArgs
                ' After the swap, the patch styles report the centre cell's color, which a drop
                ' onto or away from the centre changes; the grid styles report the color still
                ' held as the selection.
                If Me.Style = PaletteStyle.Patch16 Or Me.Style = PaletteStyle.Patch4 Then
                    e1 = New paletteControlEventArgs(CType(Me._Cells.GetCell(Me._Firsts(CInt(Me.Style))).cColor, Color))
                Else
                    e1 = New paletteControlEventArgs(Me.pColor)
                End If

                RaiseEvent paletteDragDropEvent(Nothing, e1)
                ' swapCells replaced startC by reference with the cell now at the drop position,
                ' so the selection follows the dragged color.
                Me.SelectCell(startC)

            End If
        End If
        Me.Focus()
        ' Both the click and the drop paths end here, redrawing the new positions and the
        ' selection border.
        Me.Repaint()
    End Sub

    Private Sub PaletteControl_paletteGeneratedEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs) Handles Me.paletteGeneratedEvent
        'palette generated event handler
        Console.WriteLine("Palette generated")
    End Sub

    Private Sub PaletteControl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Holding Ctrl also cancels a drag in progress, so the following release is treated as a
        ' lock click rather than a drop.
        If e.Control = True Then
            Me._ctrlPressed = True
            Me._MouseHold = False
        End If
    End Sub

    Private Sub PaletteControl_paletteLayoutChangeEvent(ByVal sender As Object, ByVal e As paletteControlEventArgs) Handles Me.paletteLayoutChangeEvent
        'clean palette rectangle area on layout change
        Using g As Graphics = Me.CreateGraphics, br As New SolidBrush(Color.White)
            ' Paints the old layout's area white; the Style setter raises this event before
            ' MakePalette replaces _PaletteRect.
            g.FillRectangle(br, Me._PaletteRect)
        End Using
    End Sub

    Private Sub PaletteControl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
        Dim e1 As paletteControlEventArgs
        Dim nc1 As Cell = CType(Me.Cells.GetCell(Me._Firsts(CInt(Me.Style))), Cell)


        ' Without Ctrl, clicks are handled by MouseUp as selection or drop; with Ctrl, the clicked
        ' cell's lock flag is toggled, and the message reports the new state.
        If Me._ctrlPressed = False Then Exit Sub
        For Each c As Cell In Me._Cells.Values
            If c.Rect.Contains(e.Location) = True Then

                ' The centre of the patch styles cannot be locked, as in lockCurrent; only the
                ' notification is raised.
                If c.index = Me._Firsts(CInt(Me.Style)) And (Me.Style = PaletteStyle.Patch16 Or Me.Style = PaletteStyle.Patch4) Then
                    e1 = New paletteControlEventArgs("Center color cannot be locked.")
                    RaiseEvent paletteNotifyEvent(Nothing, e1)
                    Exit For
                End If
                If c.isLocked = True Then
                    e1 = New paletteControlEventArgs("Color unlocked.")
                Else
                    e1 = New paletteControlEventArgs("Color locked.")
                End If
                RaiseEvent paletteNotifyEvent(Nothing, e1)
                c.isLocked = Not c.isLocked
                Exit For
            End If
        Next
        Me.Repaint()
    End Sub

    Private Sub PaletteControl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Esc (character 27) repaints without the selection border by clearing _Current only
        ' during the repaint; the selection itself is kept, and the border returns on the next
        ' repaint.
        If e.KeyChar = ChrW(27) Then
            Dim c As Cell = Me._Current
            Me._Current = Nothing
            Me.Repaint()
            Me._Current = c
        End If
    End Sub

    'lets a .ncf file bring back only the types that saveToFile writes
    Private Class NcfBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Only the type name is compared, and the assembly name is ignored; any name not among the
        ''' five listed types throws a SerializationException that names it.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            For Each t As Type In New Type() {GetType(Hashtable), GetType(Cell), GetType(PaletteStyle), GetType(Color), GetType(Rectangle)}
                If t.FullName = typeName Then Return t
            Next
            Throw New System.Runtime.Serialization.SerializationException("Not a palette file: " + typeName)
        End Function
    End Class

End Class
