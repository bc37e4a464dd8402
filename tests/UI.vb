Imports System.Reflection

''' <summary>
''' Drives forms and controls as a user would: raises their protected input events, finds
''' controls by name and answers the next modal form.
''' </summary>
Friend Module UI
    Sub Raise(ByVal c As Control, ByVal onEvent As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {e})
    End Sub

    Sub Click(ByVal c As Control, ByVal x As Integer, ByVal y As Integer)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
        Raise(c, "OnMouseDown", e)
        Raise(c, "OnMouseUp", e)
    End Sub

    Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Runs act on the next form that opens, once its modal loop runs.</summary>
    Sub OnNextForm(ByVal act As Action(Of Form))
        Dim t As New Timer With {.Interval = 200}
        Dim open As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If Not open.Contains(f) Then
                                       t.Stop()
                                       act(f)
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Types a file name and picks a file type in the next file dialog, then presses Open or Save.</summary>
    Sub AnswerFileDialog(ByVal fileName As String, Optional ByVal fileType As Integer = 0)
        OnNextForm(Sub(d) FillFileDialog(d, fileName, fileType))
    End Sub

    Sub FillFileDialog(ByVal d As Form, ByVal fileName As String, Optional ByVal fileType As Integer = 0)
        For Each c As ComboBox In d.Controls.OfType(Of ComboBox)()
            If c.GetType() IsNot GetType(ComboBox) Then Continue For
            If c.DropDownStyle = ComboBoxStyle.DropDown Then c.Text = fileName Else c.SelectedIndex = fileType
        Next
        d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
    End Sub

    Function ColorsOf(ByVal p As PaletteControl) As List(Of Color)
        Dim l As New List(Of Color)
        For i As Integer = 0 To p.Cells.Count - 1
            l.Add(CType(p.Cells.GetCell(i), Cell).cColor)
        Next
        Return l
    End Function

    Function CellAt(ByVal p As PaletteControl, ByVal idx As Integer) As Cell
        Return CType(p.Cells.GetCell(idx), Cell)
    End Function
End Module
