''' <summary>
''' Event data carrying either registration details or a remaining-days count; each constructor sets
''' only its own fields.
''' </summary>
Public Class LicenseEventArgs
    Inherits System.EventArgs
    Public unlockCode As String
    Public userName As String
    Public companyName As String
    Public daysRemaining As Integer

    ''' <summary>
    ''' Here daysRemaining stays 0.
    ''' </summary>
    Public Sub New(ByVal SetUserName As String, ByVal SetCompanyName As String, ByVal SetUnlockCode As String)
        userName = SetUserName
        unlockCode = SetUnlockCode
        companyName = SetCompanyName
    End Sub
    ''' <summary>
    ''' Here the three string fields stay Nothing.
    ''' </summary>
    Public Sub New(ByVal daysRemaining As Integer)
        Me.daysRemaining = daysRemaining
    End Sub

End Class
