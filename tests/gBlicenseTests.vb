Imports gBlicense
Imports gBlicense.gBlicenseGUI

''' <summary>
''' Checks the licence dialog of the gBlicense library on its own: what each status shows, and what
''' its Register and Try events hand over.
''' </summary>
Public Class gBlicenseTests
    Private Function Open(ByVal status As regStatus, Optional ByVal line As productLine = productLine.GenoColor, Optional ByVal prog As program = program.GenoPalette) As gBlicenseGUI
        ' Shown non-modally with 30 days and registration number "GP-1", so the tests can read its
        ' controls straight away.
        Dim d As New gBlicenseGUI(line, prog, "v2.2", status, 30, "GP-1")
        d.Show()
        Return d
    End Function

    <Fact>
    Sub EachStatusShowsAndHidesItsParts()
        ' status, Try shown, Try enabled, Register shown, text boxes shown, registration no. shown, loading text, days text
        Dim rows()() As Object = {
            New Object() {regStatus.Registered, False, True, False, False, True, "Loading", Nothing},
            New Object() {regStatus.OnTrial, True, True, True, True, True, "Loading", "30 day(s) remaining"},
            New Object() {regStatus.ExtendTrial, True, True, True, False, True, "Extended trial period", "30 day(s) remaining"},
            New Object() {regStatus.Illegal, False, True, False, False, False, "[LICENSE ERROR] Invalid license file detected. Unable to proceed.", "30 day(s) remaining"},
            New Object() {regStatus.Expired, False, True, True, True, True, "Please contact us for a grace-period extension.", "Trial period expired!"},
            New Object() {regStatus.LicError, True, False, True, True, True, "[LICENSE ERROR] Unable to retrieve license file.", "30 day(s) remaining"}}
        ' Each row lists the status, then six flags and texts compared as one array, then the days
        ' text, which is Nothing when that label is hidden.
        For Each r As Object() In rows
            Dim d As gBlicenseGUI = Open(CType(r(0), regStatus))
            Dim cmdTry As Button = Find(Of Button)(d, "cmdTry")
            Dim days As Label = Find(Of Label)(d, "lbDaysRemaining")
            Assert.Equal(r.Skip(1).Take(6).ToArray(), New Object() {cmdTry.Visible, cmdTry.Enabled, Find(Of Button)(d, "cmdRegister").Visible,
                Find(Of TextBox)(d, "tbUnlockCode").Visible, Find(Of TextBox)(d, "txRegNo").Visible, Find(Of Label)(d, "lbLoading").Text})
            Assert.Equal(r(7), If(days.Visible, days.Text, Nothing))
            Assert.Equal("Registration No.: GP-1", Find(Of TextBox)(d, "txRegNo").Text)
            ' The title is the program name followed by " License Manager".
            Assert.Equal("GenoPalette License Manager", d.Text)
            d.Close()
        Next
        For Each line As productLine In [Enum].GetValues(GetType(productLine))
            For Each prog As program In [Enum].GetValues(GetType(program))
                Dim d As gBlicenseGUI = Open(regStatus.OnTrial, line, prog)
                Assert.NotNull(Find(Of Panel)(d, "pnBackGround").BackgroundImage)
                ' Every program except GenoFinish has a title picture, whatever its product line.
                Assert.Equal(prog <> program.GenoFinish, Find(Of PictureBox)(d, "pbTitle").Image IsNot Nothing)
                d.Close()
            Next
        Next
    End Sub

    <Fact>
    Sub RegisterHandsOverTheTypedValuesOrTheExtendRequest()
        Dim d As gBlicenseGUI = Open(regStatus.OnTrial)
        Dim got As New List(Of String)
        AddHandler d.cmdRegisterClick, Sub(s, e) got.Add(e.userName & "|" & e.companyName & "|" & e.unlockCode)
        Find(Of TextBox)(d, "tbUserName").Text = "Ada"
        Find(Of TextBox)(d, "tbCompanyName").Text = "Engines Ltd"
        Find(Of TextBox)(d, "tbUnlockCode").Text = "ABC-123"
        Find(Of Button)(d, "cmdRegister").PerformClick()
        ' With "extend" typed as the code, the event carries an empty user and company even though
        ' both boxes still hold text.
        Find(Of TextBox)(d, "tbUnlockCode").Text = "extend"
        Find(Of Button)(d, "cmdRegister").PerformClick()
        Assert.Equal(New String() {"Ada|Engines Ltd|ABC-123", "||extend"}, got.ToArray())
        d.UserName = "Ada"
        ' The UserName setter also writes the "Registered to:" label.
        Assert.Equal("Registered to: Ada", Find(Of Label)(d, "lbCompanyName").Text)
        Assert.Equal("Ada", d.UserName)
        d.Close()
    End Sub

    <Fact>
    Sub TryHandsOverTheDaysAndAnimatesAndXClosesWithAbort()
        Dim d As New gBlicenseGUI(productLine.Genovate, program.GenoStart, "v2.2", regStatus.OnTrial, 12, "GS-1")
        Dim days As Integer = -1
        Dim loading As New List(Of String)
        AddHandler d.cmdTryClick, Sub(s, e) days = e.daysRemaining
        ' Ticks every 300 ms while ShowDialog runs. The first tick presses Try and the sixth
        ' presses close, leaving five samples of the loading text after Try.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               loading.Add(Find(Of Label)(d, "lbLoading").Text)
                               If loading.Count = 1 Then Find(Of Button)(d, "cmdTry").PerformClick()
                               If loading.Count = 6 Then
                                   t.Stop()
                                   Find(Of Button)(d, "cmdClose").PerformClick()
                               End If
                           End Sub
        t.Start()
        ' The close button ends the dialog with Abort.
        Assert.Equal(DialogResult.Abort, d.ShowDialog())
        Assert.Equal(12, days)
        ' At least three different texts after Try show that the loading text changes while it
        ' runs.
        Assert.True(loading.Skip(1).Distinct().Count() >= 3)
        Assert.All(loading.Skip(1), Sub(s) Assert.StartsWith("Loading", s))
    End Sub
End Class
