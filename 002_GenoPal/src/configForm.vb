''' <summary>
''' Saves the dialog's settings to a binary file in the application folder and restores them into
''' the controls when the form is built. Each setting is stored as a record that pairs a name with
''' an integer. On reading, each record is routed by its name to a control, so record order does not
''' matter and unknown names are ignored. OK writes all eleven records and closes the dialog; Cancel
''' closes it without writing.
''' </summary>
Public Class configForm
    Structure GenoPaletteRecord
        Dim Name As String
        Dim valueInt As Integer
    End Structure

    Public confFilename As String = "Conf.ini"
    ''' <summary>
    ''' Field initializers run in declaration order, so confFilename is already set when this path
    ''' is built.
    ''' </summary>
    Private fileFullName As String = Application.StartupPath + "\" + confFilename
    Private iniRecord As GenoPaletteRecord

    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, because reading assigns values to the controls it
        ' creates.
        ReadINIData()
    End Sub

    Public Sub WriteINIData()
        Dim myFileNumber As Integer
        myFileNumber = FreeFile()
        ' Binary mode creates the file if it is absent and writes from the first byte.
        FileOpen(myFileNumber, fileFullName, OpenMode.Binary)
        WriteINIData(myFileNumber)
        FileClose(myFileNumber)
    End Sub
    Public Sub WriteINIData(ByVal fileNumber As Integer)
        iniRecord.Name = "CustomRows"
        iniRecord.valueInt = udRows.Value
        ' In binary mode, FilePut writes a length descriptor before the structure's
        ' variable-length string, which lets FileGet read the same layout back.
        FilePut(fileNumber, iniRecord)
        iniRecord.Name = "CustomCols"
        iniRecord.valueInt = udCols.Value
        FilePut(fileNumber, iniRecord)
        iniRecord.Name = "CustomGap"
        iniRecord.valueInt = udGap.Value
        FilePut(fileNumber, iniRecord)
        iniRecord.Name = "CellSize"
        iniRecord.valueInt = udCellSize.Value
        FilePut(fileNumber, iniRecord)
        iniRecord.Name = "Lightness"
        iniRecord.valueInt = udL.Value
        FilePut(fileNumber, iniRecord)
        iniRecord.Name = "Chroma"
        iniRecord.valueInt = udC.Value
        FilePut(fileNumber, iniRecord)
        iniRecord.Name = "DisplayRGB"
        ' Converting a Boolean to an Integer stores True as -1 and False as 0. setConfigValue
        ' turns any nonzero value back into True.
        iniRecord.valueInt = rbRGB.Checked
        FilePut(fileNumber, iniRecord)
        iniRecord.Name = "DisplayHEX"
        iniRecord.valueInt = rbHEX.Checked
        FilePut(fileNumber, iniRecord)
        iniRecord.Name = "DisplayHSB"
        iniRecord.valueInt = rbHSB.Checked
        FilePut(fileNumber, iniRecord)
        iniRecord.Name = "DisplayCMYK"
        iniRecord.valueInt = rbCMYK.Checked
        FilePut(fileNumber, iniRecord)
        iniRecord.Name = "Layout"
        iniRecord.valueInt = cbLayout.SelectedIndex
        FilePut(fileNumber, iniRecord)
    End Sub
    Public Sub ReadINIData()
        ReadINIData(fileFullName)
    End Sub
    ''' <summary>
    ''' This parameter shadows the field of the same name.
    ''' </summary>
    Public Sub ReadINIData(ByVal fileFullName As String)
        Dim myFilename As String, myFileNumber As Integer
        myFileNumber = FreeFile()
        ' Dir returns only the bare file name when the file exists. When there is no match,
        ' nothing is read and the controls keep their designer defaults.
        myFilename = Dir(fileFullName, FileAttribute.Normal)
        If myFilename = confFilename Then
            FileOpen(myFileNumber, fileFullName, OpenMode.Binary)
            Do Until EOF(myFileNumber)
                FileGet(myFileNumber, iniRecord)
                setConfigValue(iniRecord)
            Loop
            FileClose(myFileNumber)
        End If
    End Sub
    Friend Sub setConfigValue(ByVal rec As configForm.GenoPaletteRecord)
        With rec
            Select Case rec.Name
                Case "CustomRows"
                    udRows.Value = .valueInt
                Case "CustomCols"
                    udCols.Value = .valueInt
                Case "CustomGap"
                    udGap.Value = .valueInt
                Case "CellSize"
                    udCellSize.Value = .valueInt
                Case "Lightness"
                    udL.Value = .valueInt
                Case "Chroma"
                    udC.Value = .valueInt
                Case "DisplayRGB"
                    rbRGB.Checked = .valueInt
                Case "DisplayHEX"
                    rbHEX.Checked = .valueInt
                Case "DisplayHSB"
                    rbHSB.Checked = .valueInt
                Case "DisplayCMYK"
                    rbCMYK.Checked = .valueInt
                Case "Layout"
                    cbLayout.SelectedIndex = .valueInt
            End Select
        End With
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        WriteINIData()
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
