''' <summary>
''' Shows the licence dialog as a program of the product line would, and prints what it hands
''' over. It checks no licence and accepts no code.
''' Usage: gBlicenseExample LINE PROGRAM STATUS DAYS REGNO [USERNAME]
''' </summary>
Module Example
    Function Main(ByVal args() As String) As Integer
        If args.Length < 5 Then
            Console.WriteLine("usage: gBlicenseExample GenoColor|Genovate Genovate|GenoStart|GenoFinish|GenoPalette|GenoSwatch " & _
                "Registered|OnTrial|ExtendTrial|Illegal|Expired|LicError DAYS REGNO [USERNAME]")
            Return 2
        End If
        Dim line As gBlicenseGUI.productLine = [Enum].Parse(GetType(gBlicenseGUI.productLine), args(0), True)
        Dim prog As gBlicenseGUI.program = [Enum].Parse(GetType(gBlicenseGUI.program), args(1), True)
        Dim status As gBlicenseGUI.regStatus = [Enum].Parse(GetType(gBlicenseGUI.regStatus), args(2), True)
        Dim dlg As New gBlicenseGUI(line, prog, "v2.2", status, CInt(args(3)), args(4))
        If status = gBlicenseGUI.regStatus.Registered And args.Length > 5 Then dlg.UserName = args(5)
        AddHandler dlg.cmdRegisterClick, AddressOf onRegister
        AddHandler dlg.cmdTryClick, AddressOf onTry
        Console.WriteLine("DialogResult: " & dlg.ShowDialog().ToString())
        Return 0
    End Function

    Private Sub onRegister(ByVal sender As Object, ByVal e As LicenseEventArgs)
        Console.WriteLine("Register: user=" & e.userName & ", company=" & e.companyName & ", unlock code=" & e.unlockCode)
    End Sub

    Private Sub onTry(ByVal sender As Object, ByVal e As LicenseEventArgs)
        Console.WriteLine("Try: " & e.daysRemaining & " day(s) remaining")
    End Sub
End Module
