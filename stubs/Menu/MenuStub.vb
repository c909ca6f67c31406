' A plain stand-in for the company's menu program, which is not rebuilt here. It takes the
' logged-in user's session from its command line, sets it on the component as the menu does,
' starts the View Documents screen and runs it until it closes:
'   Menu.exe "<connection string>" <user id> <user type> <branch code> <access flags> <look-back days>
Module MenuStub
    Sub Main(ByVal args() As String)
        dsnCompType = "MYSQL" : dsnCompStr = args(0)
        sUserId = args(1) : sUserType = args(2) : sBranCode = Val(args(3))
        sAccess = args(4) : sReportLimitDays = Val(args(5))
        sMenudesc = "View Documents" : sCompName = "Company"
        sStartupPath = Application.StartupPath : sComponentPath = Application.StartupPath
        IO.Directory.CreateDirectory(IO.Path.Combine(sStartupPath, "parameters"))
        StartDMViewDocs()
        Application.Run(Application.OpenForms(0))
    End Sub
End Module
