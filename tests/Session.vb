''' <summary>
''' What the tests share: the session as the menu program sets it, rows of their own, and ways to
''' drive the screen.
''' </summary>
Module Session
    Dim mQuery As String
#Region "Data"
    Public Sub Exec(ByVal m_query As String, ByVal ParamArray m_params() As Object)
        GetData("MYSQL", Environment.GetEnvironmentVariable("DMTEST_DSN"), m_query, m_params)
    End Sub

    Public Sub UserBran(ByVal user_id As String, ByVal bran_code As Integer)
        Exec("insert into aduserbrans (userid, brancode) values (@p0, @p1)", user_id, bran_code)
    End Sub

    Public Sub Doc(ByVal bran_code As Integer, ByVal voch_no As String, ByVal voch_date As Date, Optional ByVal doc_name As String = "", Optional ByVal is_cancel As Integer = 0)
        mQuery = "insert into DMMast (brancode, vochtype, vochno, vochdate, remarks, docname, iscancel) values (@p0, 'JV', @p1, @p2, '', @p3, @p4)"
        Exec(mQuery, bran_code, voch_no, voch_date, doc_name, is_cancel)
    End Sub
#End Region

#Region "Screen"
    ''' <summary>Sets the session as the menu program does, calls the start and returns the screen.</summary>
    Public Function Start(ByVal user_id As String, ByVal user_type As String, ByVal bran_code As Decimal, ByVal access As String, Optional ByVal limit_days As Integer = 0) As DMViewDocs
        dsnCompType = "MYSQL" : dsnCompStr = Environment.GetEnvironmentVariable("DMTEST_DSN")
        sUserId = user_id : sUserType = user_type : sBranCode = bran_code : sAccess = access
        sReportLimitDays = limit_days : sMenudesc = "View Documents" : sCompName = "Test Co"
        sComponentPath = Path.GetDirectoryName(GetType(DMViewDocs).Assembly.Location)
        StartDMViewDocs()
        Return Application.OpenForms.OfType(Of DMViewDocs).Last
    End Function

    Public Function Column(ByVal frm As DMViewDocs, ByVal col_name As String) As IEnumerable(Of Object)
        Return frm.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(col_name).Value).ToList
    End Function

    Public Function Checked(ByVal frm As DMViewDocs) As IEnumerable(Of String)
        Return frm.BranchList.CheckedItems.Cast(Of String).ToList
    End Function

    ''' <summary>Double-clicks the grid at a row, or at its header with -1, as the mouse does.</summary>
    Public Sub DoubleClick(ByVal frm As DMViewDocs, ByVal row_index As Integer)
        Dim cell = frm.DataGridView1.GetCellDisplayRectangle(1, row_index, False)
        Cursor.Position = frm.DataGridView1.PointToScreen(New Drawing.Point(cell.X + 5, cell.Y + 5))
        Dim handler = GetType(DataGridView).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        handler.Invoke(frm.DataGridView1, {EventArgs.Empty})
    End Sub

    ''' <summary>Runs act, closing each message box that it shows; returns how many it showed.</summary>
    Public Function Messages(ByVal act As Action) As Integer
        Dim n As Integer = 0
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
                                     If frm.GetType.Name = "MessageBoxForm" Then frm.Close() : n += 1
                                 Next
                             End Sub
        tmr.Start() : act() : tmr.Dispose()
        Return n
    End Function
#End Region
End Module
