Option Explicit On
Option Strict On
Imports System.Drawing

''' <summary>
''' Carries either a colour or a notify string. The field the constructor does not set keeps its
''' default, Color.Empty or Nothing.
''' </summary>
Public Class paletteControlEventArgs
    Inherits EventArgs
    Public pColor As Color
    Public notify As String

    Public Sub New(ByVal cl As Color)
        pColor = cl
    End Sub

    ''' <summary>
    '''   for simple event handling
    ''' </summary>
    ''' <param name="s1">the string to send back</param>
    Public Sub New(ByVal s1 As String)
        notify = s1
    End Sub
End Class
