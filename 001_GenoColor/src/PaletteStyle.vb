''' <summary>
'''  palette type selections
''' </summary>
Public Enum PaletteStyle
    ''' <summary>
    ''' No explicit values are given, so the members are 0 to 4 in order and Patch16 is the
    ''' default. Reordering them changes the stored numbers.
    ''' </summary>
    Patch16
    Patch4
    Slim
    CustomMxN
    Huge
End Enum
