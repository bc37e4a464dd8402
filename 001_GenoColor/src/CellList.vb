' Keeps Cell objects in a Hashtable and finds them by palette index or by row and column, scanning
' all values each time. Keys is overridden to hand back a sorted copy. The row and column lookup
' calls the index lookup once per position, so it relies on cells being indexed 0 to Count-1.
Option Explicit On
#Region "imports"
Imports System.Windows.Forms
Imports System.Drawing
#End Region

''' <summary>
''' a auto sorting hashtable
''' </summary>
''' <remarks>
''' to add a new cell, just use cellList.add(key, cell)
''' </remarks>
Public Class CellList
    Inherits Hashtable


    Public Sub New()
    End Sub


    Function GetCell(ByVal idx As Integer) As Object
        Dim ent As Object
        Dim celli As Cell

        ' Returns the first cell whose index matches. Hashtable order is not fixed, so with
        ' duplicate indexes which one wins is unspecified.
        For Each ent In Me.Values
            celli = DirectCast(ent, Cell)
            If celli.index = idx Then
                Return celli
            End If
        Next
        Console.WriteLine("no cell returned!")
        Return Nothing
    End Function


    Public Overrides ReadOnly Property Keys() As ICollection
        Get
            ' Return a sorted arraylist
            Dim MyList As New ArrayList(MyBase.Keys)
            ' Sorting needs mutually comparable keys; mixed key types make Sort throw.
            MyList.Sort()
            Return MyList
        End Get
    End Property

    ''' <summary>
    ''' gets cell having this location
    ''' </summary>
    ''' <param name="row"></param>
    ''' <param name="col"></param>
    ''' <returns></returns>
    Function GetCell(ByVal row As Integer, ByVal col As Integer) As Object
        Dim c As Cell = Nothing
        Dim clist As New ArrayList()
        Dim cnt As Integer
        Dim cnt2 As Integer

        ' Cell 0 must exist. A row below zero on it means positions were never assigned (Cell
        ' defaults row to -1), so Nothing is returned.
        If GetCell(0).row < 0 Then
            Return Nothing
        End If
        For cnt = 0 To Me.Count - 1
            If GetCell(cnt).row = row Then
                clist.Add(GetCell(cnt))
            End If
        Next
        For cnt2 = 0 To clist.Count - 1
            ' Element access here is late-bound, which Option Strict being off allows.
            If clist(cnt2).col = col Then
                c = DirectCast(clist(cnt2), Cell)
                Exit For
            End If
        Next
        Return c
    End Function

    Sub SetColor(ByVal idx As Integer, ByVal clr As Color)
        Dim ent As Object
        Dim celli As Cell
        Dim colored As Boolean = False

        For Each ent In Me.Values
            celli = DirectCast(ent, Cell)
            ' Every cell sharing the index is recolored, not just the first one found.
            If celli.index = idx Then
                celli.cColor = clr
                colored = True
            End If
        Next
        If Not colored Then Console.WriteLine("no cell colored!")
    End Sub
End Class
