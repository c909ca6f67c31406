''' <summary>
''' The logged-in user's session. The menu program sets the first group before it calls
''' StartDMViewDocs; the rest is filled here and by ADModule.InitBran.
''' </summary>
Public Module MainModule
#Region "Session"
    Public dsnCompType As String, dsnCompStr As String
    Public sUserId As String, sUserType As String, sBranCode As Decimal
    Public sAccess As String, sMenudesc As String, sCompName As String
    Public sStartupPath As String, sComponentPath As String
    Public sReportLimitDays As Integer

    Public sBranDesc As String, sBranSetup As Integer, sTranCurr As String, sBaseCurr As String
    Public sDefaExrate As Double, sAddress As String, sCity As String, sCountry As String
    Public sNtnno As String, sGstno As String, sEmailid As String, sTelno As String
    Public sBranAuth As String, snoofbranches As Integer, dtbranches As DataTable

    Public sTodayDate As Date, mdatefm As Date, mdateto As Date, sbranlist As String
    Public sDtQuery As String = "yyyy-MM-dd"
    Public sDTDefaultFMT As String = "dd/MMM/yyyy"
#End Region

#Region "Start"
    Public Sub StartDMViewDocs()
        PickTodayDate()
        mdatefm = sTodayDate : mdateto = sTodayDate
        InitBran()
        Dim frm As New DMViewDocs
        frm.Show()
    End Sub
#End Region
End Module
