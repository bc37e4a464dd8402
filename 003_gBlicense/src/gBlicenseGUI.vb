''' <summary>
''' A license dialog form that shows a product's registration state and collects registration
''' details. The constructor picks the background, text colour and title image from the product line
''' and program. It then fills in default text and shows or hides controls for the given status. The
''' Register and Try buttons raise events carrying LicenseEventArgs for the host to act on. Try also
''' starts a worker thread that animates dots after the loading label, sending each text change to
''' the UI thread through Invoke. Close aborts that thread and sets DialogResult to Abort.
''' </summary>
Public Class gBlicenseGUI
  Enum productLine
    GenoColor
    Genovate
  End Enum

  Enum program
    Genovate
    GenoStart
    GenoFinish
    GenoPalette
    GenoSwatch
  End Enum

  Enum regStatus
    Registered
    OnTrial
    ExtendTrial
    Illegal
    Expired
    LicError
  End Enum

  Private _line As productLine
  ''' <summary>
  ''' Chosen by product line in the constructor and applied to every child of the background panel
  ''' except buttons and text boxes.
  ''' </summary>
  Private _foreColor As Color
  Private _version As String
  Private _daysRemaining As Integer
  Private _regNumber As String
  ''' <summary>
  ''' Public and mutable: it starts as the placeholder shown in the user name box, and the UserName
  ''' property reads and overwrites it.
  ''' </summary>
  Public _defUserName As String = "- Enter User Name -"
  Private _swSerialNumber As String
  Const licName As String = "License Manager"
  Public Const _defCompanyName As String = "- Enter Company Name -"
  Public Const _defUnlockCode As String = "- Enter Unlock Code -"
  ''' <summary>
  ''' Created once with the form and bound to dotdotdot; loading starts or aborts it, and the Close
  ''' handler aborts it.
  ''' </summary>
  Private running As New Threading.Thread(AddressOf dotdotdot)

  Public Event cmdRegisterClick(ByVal sender As Object, ByVal e As LicenseEventArgs)
  Public Event cmdTryClick(ByVal sender As Object, ByVal e As LicenseEventArgs)
  Public Sub New(ByVal line As productLine, ByVal prog As program, ByVal version As String, _
   ByVal status As regStatus, ByVal daysRemaining As Integer, ByVal regNumber As String)
    InitializeComponent()
    _line = line
    _daysRemaining = daysRemaining
    _version = version
    _regNumber = regNumber
    'begin setting background properties
    With Me
      .Text = prog.ToString & " " & licName
      Select Case line
        Case productLine.GenoColor
          .pnBackGround.BackgroundImage = My.Resources.GenoColorLicenseScreen_bkg
          _foreColor = Color.DimGray
        Case productLine.Genovate
          .pnBackGround.BackgroundImage = My.Resources.GenovateLicenseScreen_bkgr
          _foreColor = Color.DarkGray
        ' Any other product line falls back to the Genovate artwork and colour.
        Case Else
          .pnBackGround.BackgroundImage = My.Resources.GenovateLicenseScreen_bkgr
          _foreColor = Color.DarkGray
      End Select
      ' Sizes the form to the panel so the background image fills the window.
      Me.Size = Me.pnBackGround.Size
      ' GenoFinish has no case here, so its title image is left as the designer set it.
      Select Case prog
        Case program.GenoPalette
          .pbTitle.Image = My.Resources.genopal
        Case program.GenoSwatch
          .pbTitle.Image = My.Resources.genoswatch
        Case program.Genovate
          .pbTitle.Image = My.Resources.genovate
        Case program.GenoStart
          .pbTitle.Image = My.Resources.genostart
      End Select
    End With
    For Each c As Control In Me.pnBackGround.Controls
      ' Filters on the control's string form, which begins with its type name, so buttons and text
      ' boxes keep their own colours.
      If Not c.ToString.Contains("Button") And Not c.ToString.Contains("TextBox") Then c.ForeColor = _foreColor
    Next
    ' Set separately because the loop above leaves buttons unchanged.
    Me.cmdClose.ForeColor = _foreColor
    With Me
      .cmdClose.Text = "X"
      .lbCompanyName.Text = "Company Name:"
      .lbCompanyName.Visible = True
      .tbCompanyName.Text = _defCompanyName
      .tbCompanyName.Visible = True

      .lbCopyright.Text = "© Copyright 2005-2006 Dorvevio Pte Ltd. All rights reserved. Patent pending."
      .lbLoading.Text = "Loading"
      .lbLoading.Visible = False
      .lbDaysRemaining.Text = _daysRemaining & " day(s) remaining"

      .txRegNo.BackColor = Color.FromArgb(217, 217, 217)
      .txRegNo.Text = "Registration No.: " & _regNumber

      .lbUnlockCode.Text = "Unlock Code:"
      .lbUnlockCode.Visible = True
      .tbUnlockCode.Visible = True
      .tbUnlockCode.Text = _defUnlockCode
      .lbUserName.Text = "Username:"
      .lbUserName.Visible = True
      .tbUserName.Text = _defUserName
      .tbUserName.Visible = True

      .lbVersion.Text = _version
      .lbVersion.Left = (.pbTitle.Left + .pbTitle.Width + 2)
      ' For example, a title with Top 10 and Height 40 and a label 14 high gives 10 + 40 - 21 -
      ' 2.5 = 26.5, which is rounded to a whole pixel on assignment.
      .lbVersion.Top = (.pbTitle.Top + .pbTitle.Height - (.lbVersion.Height * 1.5) - 2.5)

      .cmdTry.Text = "Try"
      .cmdTry.Visible = True
      .cmdTry.Enabled = True
      .cmdRegister.Visible = True

      'Dialog & Button logic
      Select Case status
        Case regStatus.Expired
          .lbDaysRemaining.Text = "Trial period expired!"
          .lbDaysRemaining.Visible = True
          .lbLoading.Text = "Please contact us for a grace-period extension."
          .lbLoading.Visible = True
          .cmdTry.Visible = False
          Call showTextbox(True)
          Call showLabel(True)
        Case regStatus.ExtendTrial
          .lbLoading.Text = "Extended trial period"
          .lbLoading.Visible = True
          .cmdRegister.Enabled = True
          .cmdRegister.Visible = True
          .cmdTry.Enabled = True
          .cmdTry.Visible = True
          Call showTextbox(False)
          Call showLabel(False)
        Case regStatus.Illegal
          .lbLoading.Text = "[LICENSE ERROR] Invalid license file detected. Unable to proceed."
          .lbLoading.Visible = True
          .txRegNo.Visible = False
          .cmdTry.Visible = False
          .cmdRegister.Visible = False
          Call showTextbox(False)
          Call showLabel(False)
        Case regStatus.Registered
          .cmdRegister.Visible = False
          .cmdTry.Visible = False
          ' A registered product has no trial count to show, so the days label is hidden.
          .lbDaysRemaining.Visible = False
          .lbLoading.Visible = True
          Call showTextbox(False)
          Call showLabel(False)
          .lbCompanyName.Visible = True
          .lbCompanyName.ForeColor = Color.Black

        Case regStatus.OnTrial
          .lbLoading.Visible = True
          cmdRegister.Enabled = True
          .cmdRegister.Visible = True
          .cmdTry.Enabled = True
          .cmdTry.Visible = True
          Call showTextbox(True)
          Call showLabel(True)
        Case regStatus.LicError
          .cmdTry.Enabled = False
          .cmdRegister.Enabled = True
          .txRegNo.Visible = True
          .lbLoading.Text = "[LICENSE ERROR] Unable to retrieve license file."
          .lbLoading.Visible = True
          Call showTextbox(True)
          Call showLabel(True)
        Case Else
          Console.WriteLine("Unhandled license event!")
      End Select
    End With
  End Sub

  Public Property UserName() As String
    Get
      ' Returns whatever was last stored, which is the placeholder text until the setter is
      ' called.
      UserName = _defUserName
    End Get
    Set(ByVal Value As String)
      _defUserName = Value
      ' Also writes the name into the company label as the registration owner.
      lbCompanyName.Text = "Registered to: " & Value
    End Set
  End Property

  ''' <summary>
  ''' The three entry boxes are always shown or hidden together; showLabel does the same for their
  ''' captions.
  ''' </summary>
  Public Sub showTextbox(ByVal visible As Boolean)
    With Me
      .tbUnlockCode.Visible = visible
      .tbCompanyName.Visible = visible
      .tbUserName.Visible = visible
    End With
  End Sub

  Public Sub showLabel(ByVal visible As Boolean)
    With Me
      .lbUnlockCode.Visible = visible
      .lbUserName.Visible = visible
      .lbCompanyName.Visible = visible
    End With
  End Sub

  Public Sub setBackgrd(ByVal backgrdImage As Image)
    pnBackGround.BackgroundImage = backgrdImage
  End Sub

  Private Sub loading(ByVal start As Boolean)
    Try
      If start Then
        lbLoading.Visible = True
        lbLoading.Text = "Loading"
        ' Starts the thread that dotdotdot runs; loading(False) aborts it instead. Any exception
        ' is written to the console.
        running.Start()
      Else
        running.Abort()
      End If
    Catch ex As Exception
      Console.WriteLine(ex.ToString)
    End Try
  End Sub

#Region "Cross-threading for dotdotdot"
  '//////////////////////////////////////////////////////////////
  'SUB   :DOTDOTDOT
  'DOES  : Animate the dots after the loading text
  '//////////////////////////////////////////////////////////////
  Private Sub dotdotdot()
    Dim text As String
    ' The base text is captured once, so each cycle restarts from it. Four dots are added 500 ms
    ' apart, making a two-second cycle such as "Loading" to "Loading....".
    text = lbLoading.Text
    Try
      While True
        ' On the worker thread this is true, and Invoke runs setText on the UI thread and waits
        ' for it to finish.
        If Me.lbLoading.InvokeRequired Then
          Dim d As New setTextCallBack(AddressOf setText)
          Me.Invoke(d, New Object() {lbLoading, text})
        Else
          lbLoading.Text = text
        End If

        For i As Integer = 0 To 3
          If Me.lbLoading.InvokeRequired Then
            Dim d As New setTextCallBack(AddressOf setText)
            Me.Invoke(d, New Object() {lbLoading, lbLoading.Text & "."})
          Else
            Me.lbLoading.Text += "."
          End If
          System.Threading.Thread.Sleep(500)
        Next
      End While
    Catch ex As Exception
      Console.WriteLine(ex.ToString)
    End Try
  End Sub
  Delegate Sub setTextCallBack(ByVal targetControl As Control, ByVal text As String)
  Private Sub setText(ByVal targetControl As Control, ByVal text As String)
    targetControl.Text = text
  End Sub

#End Region


  Private Sub cmdRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegister.Click
    Dim args As LicenseEventArgs

    ' The literal unlock code "extend" sends empty name and company fields with that code, so the
    ' host can treat it as an extension request.
    If tbUnlockCode.Text = "extend" Then
      args = New LicenseEventArgs("", "", "extend")
    Else
      args = New LicenseEventArgs(tbUserName.Text, tbCompanyName.Text, tbUnlockCode.Text)
    End If
    RaiseEvent cmdRegisterClick(Me, args)
  End Sub

  Private Sub cmdTry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTry.Click
    ' Sends the days remaining that were passed to the constructor, with no sender, and only then
    ' starts the loading animation.
    Dim args As New LicenseEventArgs(_daysRemaining)
    RaiseEvent cmdTryClick(Nothing, args)
    Call loading(True)
  End Sub
  Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
    Try
      ' Any error from aborting the worker is logged, so the form still closes.
      running.Abort()
    Catch ex As Exception
      Console.WriteLine(ex.ToString)
    End Try
    ' Setting DialogResult closes a modally shown form and reports Abort to the caller.
    Me.DialogResult = System.Windows.Forms.DialogResult.Abort
  End Sub
End Class
