''' <summary>
''' Reads the administration tables (users, branches, years, companies) through GetData, using the
''' company connection globals dsnCompType and dsnCompStr, and returns each as a DataTable sorted by
''' its key. InitBran loads the branch whose code is in sBranCode into shared globals. It then works
''' out which branches the current user may open from sUserId and sUserType. The result is kept both
''' as a parenthesized code list in sBranAuth and as a code/description table in dtbranches.
''' sBranCode, sUserId and sUserType must be set before InitBran runs.
''' </summary>
Module ADModule
    ''' <summary>
    ''' Scratch SQL text shared by every method here; each call overwrites it before passing it to
    ''' GetData.
    ''' </summary>
    Dim mQuery As String
    Dim mErrMessage As String

#Region "Methods"
    Public Function GetADUsers() As DataTable
        mQuery = "select * from adusers order by userid"
        Return GetData(dsnCompType, dsnCompStr, mQuery)
    End Function
    Public Function GetADBran() As DataTable
        mQuery = "select * from adbranches order by brancode"
        Return GetData(dsnCompType, dsnCompStr, mQuery)
    End Function
    Public Function GetADYears() As DataTable
        mQuery = "select yearid from ADYears order by yearid desc"
        Return GetData(dsnCompType, dsnCompStr, mQuery)
    End Function
    Public Function GetADComp() As DataTable
        mQuery = "select * from adcompany order by compcode "
        Return GetData(dsnCompType, dsnCompStr, mQuery)
    End Function
    Public Sub InitBran()
        Dim dtbs As DataTable
        Dim i As Integer = 0
        ' Reset first so that when no branch row matches, callers see an empty description and
        ' sBranSetup 0.
        sBranDesc = "" : sBranSetup = 0

        mQuery = "Select * from adbranches where brancode=" & sBranCode & " "
        dtbs = GetData(dsnCompType, dsnCompStr, mQuery)
        ' Null columns fall back to empty strings, except the default exchange rate, which falls
        ' back to 1; sBranCode is re-read through Val so it stays numeric.
        If dtbs.Rows.Count > 0 Then
            sBranCode = Val(IIf(IsDBNull(dtbs.Rows(0)("brancode")), "", dtbs.Rows(0)("brancode")))
            sBranDesc = Trim(IIf(IsDBNull(dtbs.Rows(0)("brandesc")), "", dtbs.Rows(0)("brandesc")))
            sTranCurr = IIf(IsDBNull(dtbs.Rows(0)("Trancurr")), "", dtbs.Rows(0)("Trancurr"))
            sBaseCurr = IIf(IsDBNull(dtbs.Rows(0)("basecurr")), "", dtbs.Rows(0)("basecurr"))
            sDefaExrate = IIf(IsDBNull(dtbs.Rows(0)("defaexrate")), 1, dtbs.Rows(0)("defaexrate"))
            sAddress = Trim(IIf(IsDBNull(dtbs.Rows(0)("Address")), "", dtbs.Rows(0)("Address")))
            sCity = Trim(IIf(IsDBNull(dtbs.Rows(0)("city")), "", dtbs.Rows(0)("city")))
            sCountry = Trim(IIf(IsDBNull(dtbs.Rows(0)("country")), "", dtbs.Rows(0)("country")))
            sNtnno = Trim(IIf(IsDBNull(dtbs.Rows(0)("ntnno")), "", dtbs.Rows(0)("ntnno")))
            sGstno = Trim(IIf(IsDBNull(dtbs.Rows(0)("gstno")), "", dtbs.Rows(0)("gstno")))
            sEmailid = Trim(IIf(IsDBNull(dtbs.Rows(0)("emailid")), "", dtbs.Rows(0)("emailid")))
            sTelno = Trim(IIf(IsDBNull(dtbs.Rows(0)("telno")), "", dtbs.Rows(0)("telno")))
            ' Marks that the branch row was found and the globals above are filled.
            sBranSetup = 1
        End If

        sBranAuth = ""
        mQuery = "select distinct brancode from aduserbrans where userid='" & Replace(sUserId, "'", "''") & "'"
        ' User types S and A get every branch rather than only their rows in aduserbrans.
        If sUserType = "S" Or sUserType = "A" Then mQuery = "select distinct brancode from adbranches"
        dtbs = GetData(dsnCompType, dsnCompStr, mQuery)
        snoofbranches = dtbs.Rows.Count
        ' With zero or one row, access is limited to the current branch and the count is forced to
        ' 1, so a user with no assigned branches still gets one.
        If snoofbranches <= 1 Then
            sBranAuth = Trim(Str(sBranCode)) : snoofbranches = 1
        ElseIf dtbs.Rows.Count >= 1 Then
            For i = 0 To dtbs.Rows.Count - 1
                If IsDBNull(dtbs.Rows(i)("brancode")) Then Continue For
                ' Null and non-positive codes are skipped; the rest are joined with commas, e.g.
                ' codes 2 and 5 give "2,5".
                If Val(dtbs.Rows(i)("brancode")) > 0 Then
                    If Len(Trim(sBranAuth)) <> 0 Then sBranAuth = sBranAuth + ","
                    sBranAuth = sBranAuth + Trim(dtbs.Rows(i)("brancode"))
                End If
            Next
        End If

        ' Wraps a non-empty list, turning "2,5" into "(2,5)"; an empty list stays empty.
        If Len(Trim(sBranAuth)) <> 0 Then sBranAuth = "(" & Trim(sBranAuth) & ")"

        ' Fills the shared dtbranches table with code and description sorted by description, again
        ' unrestricted for types S and A.
        mQuery = "select a.brancode,a.brandesc from adbranches a left join aduserbrans b on b.brancode=a.brancode where b.userid='" & Replace(sUserId, "'", "''") & "' order by a.brandesc "
        If sUserType = "S" Or sUserType = "A" Then mQuery = "select brancode,brandesc from adbranches order by brandesc "
        dtbranches = GetData(dsnCompType, dsnCompStr, mQuery)
        ' Replaces the count set above with this table's row count, so the final value can be 0
        ' even where the earlier step forced it to 1.
        snoofbranches = dtbranches.Rows.Count

    End Sub
#End Region
End Module
