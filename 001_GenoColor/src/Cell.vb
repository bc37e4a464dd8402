Option Explicit On
Option Strict On


''' <summary>
''' Marked serializable so whole cells, and a CellList holding them, can go through binary
''' serialization; Color and Rectangle are serializable structures.
''' </summary>
<Serializable()> _
Public Class Cell


#Region "vars"
    ''' <summary>
    ''' cell color
    ''' </summary>
    ''' <remarks></remarks>
    Public cColor As Color

    ''' <summary>
    ''' cell location
    ''' </summary>
    ''' <remarks></remarks>
    Public Rect As Rectangle

    ''' <summary>
    ''' cell lock state
    ''' </summary>
    ''' <remarks></remarks>
    Dim _isLocked As Boolean = False

#End Region


    ''' <summary>
    ''' cell constructor
    ''' </summary>
    ''' <param name="c">Color of cell</param>
    ''' <param name="r">Rectangle of cell</param>
    ''' <param name="i">the color index</param>
    ''' <remarks></remarks>
    Sub New(ByVal c As Color, ByVal r As Rectangle, i As Integer)
        cColor = c
        Rect = r
        _index = i
    End Sub

    ''' <summary>
    ''' gets the current color by hex RGB format, without the leading #
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getColorHexRGB() As String
        ' Hex on a Byte gives one or two uppercase digits with no padding, so each channel is
        ' padded to two below. Example: R=10, G=255, B=0 gives "0AFF00".
        Dim r, g, b As String
        r = Hex(cColor.R)
        g = Hex(cColor.G)
        b = Hex(cColor.B)
        If r.Length = 1 Then r = "0" & r
        If g.Length = 1 Then g = "0" & g
        If b.Length = 1 Then b = "0" & b
        Return r & g & b
    End Function


#Region "props"

    ''' <summary>
    ''' A name that has been set wins. Otherwise the name is rebuilt from the current colour on
    ''' every read, so it follows later colour changes. Setting Nothing goes back to the hex
    ''' form.
    ''' </summary>
    Public Property Cname() As String
        Get
            '- return as #RRGGBB
            If _name IsNot Nothing Then Return _name
            Dim r, g, b As String
            r = Hex(cColor.R)
            g = Hex(cColor.G)
            b = Hex(cColor.B)
            If r.Length = 1 Then r = "0" & r
            If g.Length = 1 Then g = "0" & g
            If b.Length = 1 Then b = "0" & b
            Return "#" & r & g & b
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property
    Dim _name As String

    '- these are to override the tooltip name
    Public Overrides Function ToString() As String
        Return cColor.ToString & ", " & Rect.ToString
    End Function
#End Region

    Public Property isLocked As Boolean
        Get
            Return _isLocked
        End Get
        Set(value As Boolean)
            _isLocked = value
        End Set
    End Property
    ''' <summary>
    ''' the color index in the palette
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property index As Integer
        Get
            Return _index
        End Get
        Set(value As Integer)
            _index = value
        End Set
    End Property
    Dim _index As Integer = 0

    ''' <summary>
    ''' the row location
    ''' </summary>
    ''' <value>row index</value>
    ''' <returns>the row index</returns>
    ''' <remarks>like, rows(index = ??)</remarks>
    Public Property row As Integer
        Get
            Return _row
        End Get
        Set(value As Integer)
            _row = value
        End Set
    End Property
    ''' <summary>
    ''' A row or col of -1 means no grid position has been given. CellList.GetCell(row, col)
    ''' checks this on the index-0 cell.
    ''' </summary>
    Dim _row As Integer = -1

    ''' <summary>
    ''' the col location
    ''' </summary>
    ''' <value>col index</value>
    ''' <returns>the index</returns>
    ''' <remarks>like, cols(index = ??)</remarks>
    Public Property col As Integer
        Get
            Return _col
        End Get
        Set(value As Integer)
            _col = value
        End Set
    End Property
    Dim _col As Integer = -1


    ''' <summary>
    ''' The placeholder colour, rectangle and index are all overwritten below. The result is
    ''' returned as Object, so callers must cast it to Cell.
    ''' </summary>
    Function clone() As Object
        Dim c As New Cell(Color.White, New Rectangle(0, 0, 1, 1), -1)

        c.cColor = cColor
        ' This copies the backing field, not the derived hex. A source with no set name gives
        ' a clone whose name follows the clone's own colour.
        c.Cname = _name
        c.col = _col
        c.row = _row
        c.Rect = Rect

        c._index = _index
        c._isLocked = isLocked

        Return c
    End Function



End Class
