' A window that lists archived documents from DMMast for a chosen date range and set of branches,
' and opens a document's file on double-click. Load restores the saved dates and checks the user's
' own branch. cmdShowReport_Click saves the dates, enforces the day limit, builds the query from
' the checked branches and binds the result to the grid. The grid's columns are rebuilt before
' each bind. A double-click takes the row's branch, type and number to ShowSourceDoc, which looks
' up the stored file path and hands it to the desktop.
Imports System.Data
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.IO
Public Class DMViewDocs
    Dim misErrors As VariantType
    Dim mQuery As String
    Dim mErrMessage As String
    Private AlowAdd As Boolean
    Private AlowEdt As Boolean
    Private AlowDel As Boolean
    Private AlowPrnt As Boolean
    Private AlowView As Boolean

    Dim dtTable As DataTable
    Dim mtranno As Integer
    Dim mexchrate As Double, mcustamnt As Double, mvendamnt As Double
    Dim mvochno As String, mvochtype As String, mvochdate As Date

    ''' <summary>
    ''' Turns Enter into Tab for text boxes, combo boxes and date pickers, so Enter moves focus to
    ''' the next control. Returning True consumes the key; Enter on any other control, such as a
    ''' button, falls through to the default handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim WParam As Keys = CType(msg.WParam.ToInt32(), Keys)

        Select Case WParam
            Case Keys.Enter
                Dim sActiveCtrl As String = ActiveControl.GetType.Name.Trim.ToUpper
                If sActiveCtrl = "TextBox".ToUpper Then
                    SendKeys.Send("{tab}")
                    Return True
                ElseIf sActiveCtrl = "ComboBox".ToUpper Then
                    SendKeys.Send("{tab}")
                    Return True
                ElseIf sActiveCtrl = "DateTimePicker".ToUpper Then
                    SendKeys.Send("{tab}")
                    Return True
                End If
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Sets up the title, the access flags and the saved dates, then fills the branch list and the
    ''' empty grid.
    ''' </summary>
    Private Sub DMViewDocs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dtab As DataTable
        Dim mvers As String = ""

        Dim cReportName As String

        ' Check assembly version.
        cReportName = Me.GetType.Assembly.GetName.Name
        cReportName = cReportName & ".dll"

        ' When the component file is missing, the title shows "Rel. " with no version after it.
        If File.Exists(sComponentPath & "\" & cReportName) Then
            Dim versionInfo As Object
            versionInfo = FileVersionInfo.GetVersionInfo(sComponentPath & "\" & cReportName)
            mvers = versionInfo.FileVersion.ToString
        End If

        Me.Text = sMenudesc & " @ " & sCompName & " (" & sUserId & ") Rel. " & mvers
        ' sAccess holds one flag character per right, in the order add, edit, delete, print. For
        ' example, "0101" gives edit and print. Of these, only print has an effect in this window,
        ' through cmdPrnt.
        AlowAdd = Mid(sAccess, 1, 1) = "1"
        AlowEdt = Mid(sAccess, 2, 1) = "1"
        AlowDel = Mid(sAccess, 3, 1) = "1"
        AlowPrnt = Mid(sAccess, 4, 1) = "1"

        cmdPrnt.Visible = AlowPrnt
        cmdPrnt.Enabled = True

        ' Missing or unreadable date files must not stop the load, so errors are ignored here and
        ' normal handling is restored right after. The files are written by cmdShowReport_Click.
        On Error Resume Next
        If File.Exists(sStartupPath & "\parameters\datefm.txt") Then mdatefm = File.ReadAllText(sStartupPath & "\parameters\datefm.txt")
        If File.Exists(sStartupPath & "\parameters\dateto.txt") Then mdateto = File.ReadAllText(sStartupPath & "\parameters\dateto.txt")

        On Error GoTo 0

        datefm.Value = mdatefm
        dateto.Value = mdateto


        BranchList.Enabled = True
        BranchList.Items.Clear()
        dtab = dtbranches
        ' Items are added in row order, so the index n passed to SetItemCheckState is the index of
        ' the item just added.
        For n As Integer = 0 To dtab.Rows.Count - 1
            BranchList.Items.Add(dtab.Rows(n).Item("brancode") & " - " & dtab.Rows(n).Item("brandesc"))
            If dtab.Rows(n).Item("brancode") = sBranCode Then BranchList.SetItemCheckState(n, CheckState.Checked)
        Next n

        ' With a single branch the list is hidden, but its one item stays checked, so the query
        ' still gets a branch code.
        BranchList.Visible = (snoofbranches > 1)
        BranAll.Visible = (snoofbranches > 1)
        BranDefault.Visible = (snoofbranches > 1)
        SetupGridView()
    End Sub

    ''' <summary>
    ''' Builds the grid's columns afresh. Each DataPropertyName must match a column name returned by
    ''' the query in cmdShowReport_Click for its cell to be filled. Columns.Clear makes repeated
    ''' calls safe, which is why it runs before every bind.
    ''' </summary>
    Private Sub SetupGridView()
        On Error Resume Next
        DataGridView1.Rows.Clear()
        On Error GoTo 0

        Dim dt1 As New DataGridViewTextBoxColumn
        With dt1
            .HeaderText = "#."
            .DataPropertyName = "tranno"
            .Name = "tranno"
            .Width = 35
            .ValueType = System.Type.GetType("System.Double")
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        Dim dt4 As New DataGridViewTextBoxColumn
        With dt4
            .HeaderText = "Date"
            .Name = "vochdate"
            .DataPropertyName = "vochdate"
            .DefaultCellStyle.Format = "dd-MMM-yyyy"
            .ReadOnly = True
            .Width = 100
        End With
        Dim dt5 As New DataGridViewTextBoxColumn
        With dt5
            .HeaderText = "V-Type"
            .DataPropertyName = "vochtype"
            .Name = "vochtype"
            .Width = 35
            .ReadOnly = True
        End With

        Dim dt2 As New DataGridViewTextBoxColumn
        With dt2
            .HeaderText = "V-#"
            .DataPropertyName = "vochno"
            .Name = "vochno"
            .Width = 75
            .ReadOnly = True
        End With

        Dim dt3 As New DataGridViewTextBoxColumn
        With dt3
            .HeaderText = "Remarks"
            .DataPropertyName = "Remarks"
            .Name = "remarks"
            .ValueType = System.Type.GetType("System.String")
            .Width = 200
            .ReadOnly = True
        End With
        Dim dt6 As New DataGridViewTextBoxColumn
        With dt6
            .HeaderText = "Document"
            .DataPropertyName = "docname"
            .Name = "docname"
            .ValueType = System.Type.GetType("System.String")
            .Width = 200
            .ReadOnly = True
        End With

        With DataGridView1
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ReadOnly = True
            .Columns.Clear()
            .Columns.Add(dt1)
            .Columns.Add(dt4)
            .Columns.Add(dt5)
            .Columns.Add(dt2)
            .Columns.Add(dt3)
            .Columns.Add(dt6)
            .Refresh()
        End With

    End Sub

    Private Sub cmdShowReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdShowReport.Click
        ' The dates are written with sDtQuery, the same format the query uses, so they can be read
        ' back on the next load.
        mdatefm = datefm.Value
        mdateto = dateto.Value
        On Error Resume Next
        File.WriteAllText(sStartupPath & "\parameters\datefm.txt", Format(mdatefm, sDtQuery))
        File.WriteAllText(sStartupPath & "\parameters\dateto.txt", Format(mdateto, sDtQuery))
        On Error GoTo 0

        ' A limit of 0 turns the check off. nDays counts from datefm to today, both ends included.
        ' With a limit of 90 and datefm 100 days back, nDays is 101, which fails. The reset datefm
        ' of Now minus 89 days gives 90, which passes. Only datefm is checked, not dateto.
        If sReportLimitDays <> 0 Then
            Dim nDays As Integer = 0
            nDays = DateDiff(DateInterval.Day, mdatefm, Now)
            nDays = nDays + 1

            If nDays > sReportLimitDays Then
                ' The range is reset to a 30-day window starting at the earliest day that the check
                ' accepts, and the report does not run until the user clicks again.
                mdatefm = Now.AddDays((sReportLimitDays - 1) * -1)
                mdateto = mdatefm.AddDays(30)
                MsgBox("Please dont use date beyond { " & Format(mdatefm, sDTDefaultFMT) & " } ")
                datefm.Value = mdatefm
                dateto.Value = mdateto
                Exit Sub
            End If
        End If

        misErrors = 0
        If misErrors > 0 Then Exit Sub

        ' The checked branches become a comma list for the IN clause. When none are checked, the
        ' list is empty and the query is not run.
        sbranlist = ""
        Dim mgr As Object
        For Each mgr In BranchList.CheckedItems
            If Len(Trim(sbranlist)) Then sbranlist = sbranlist & ","
            ' Each item's branch code, the number before " - ", is used. Checked "1 - Main" and
            ' "12 - North" give "1,12".
            sbranlist = sbranlist & Val(mgr.ToString)
        Next

        If Len(Trim(sbranlist)) <= 0 Then
            MsgBox("Invalid Branch Selection!")
            Exit Sub
        End If

        mQuery = "select a.vochdate,a.brancode,a.vochtype,a.vochno,a.remarks,a.docname "
        mQuery = mQuery & "from DMMast a "
        ' Cancelled documents are left out. A null or non-positive iscancel counts as not
        ' cancelled.
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "

        If Len(Trim(sbranlist)) > 0 Then mQuery = mQuery & "and a.brancode in(" & sbranlist & ") "

        ' Both dates are quoted strings in sDtQuery format, and BETWEEN includes both ends.
        mQuery = mQuery & "and a.vochdate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "

        mQuery = mQuery & "order by a.vochdate,a.brancode,a.vochtype,a.vochno "

        dtTable = GetDataSeq(dsnCompType, dsnCompStr, mQuery)

        ' The columns are rebuilt before the new table is bound. After the bind, selection
        ' switches to single cells, replacing the full-row mode set in SetupGridView.
        SetupGridView()
        DataGridView1.DataSource = dtTable.DefaultView
        DataGridView1.ReadOnly = True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect
        ' User-added rows are off, so the row count equals the number of documents returned.
        tcount.Text = DataGridView1.Rows.Count
    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim vbrancode As Integer, vvochno As String, vtrantype As String
        ' Clicks on the header row come with RowIndex -1 and are ignored.
        If Me.DataGridView1.RowCount <= 0 Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub
        vbrancode = 0
        ' Errors reading the cells are ignored, so a value that cannot be read keeps its default.
        ' vbrancode keeps 0 and the strings stay Nothing, and the lookup then runs with those
        ' values.
        On Error Resume Next
        With DataGridView1
            vbrancode = .Rows(e.RowIndex).Cells("brancode").Value
            vtrantype = .Rows(e.RowIndex).Cells("vochtype").Value
            vvochno = .Rows(e.RowIndex).Cells("vochno").Value
        End With
        ShowSourceDoc(vbrancode, vtrantype, vvochno)
    End Sub

    ''' <summary>
    ''' Opens the archived file of a document (DMMast.docname) with the desktop's opener.
    ''' </summary>
    Private Sub ShowSourceDoc(ByVal bran_code As Decimal, ByVal voch_type As String, ByVal voch_no As String)
        Dim dtbs As DataTable, mdocname As String = ""
        mQuery = "select docname from DMMast where brancode=@p0 and vochtype=@p1 and vochno=@p2"
        ' The three values are passed in the order @p0, @p1, @p2. Only the first matching row is
        ' used, and a null docname is treated as empty.
        dtbs = GetData(dsnCompType, dsnCompStr, mQuery, bran_code, voch_type, voch_no)
        If dtbs.Rows.Count > 0 Then mdocname = Trim(IIf(IsDBNull(dtbs.Rows(0)("docname")), "", dtbs.Rows(0)("docname")))
        ' docname is used as a file path as it stands. An empty path and a path with no file
        ' behind it both end with a message, and nothing is opened.
        If Len(mdocname) = 0 Or Not File.Exists(mdocname) Then
            MsgBox("Document not found! " & mdocname)
            Exit Sub
        End If
        ' The desktop's opener: Windows opens a file by its type; elsewhere xdg-open does.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Process.Start(mdocname)
        Else
            ' The path is wrapped in quotes so that a path with spaces reaches xdg-open as one
            ' argument.
            Process.Start("xdg-open", """" & mdocname & """")
        End If
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles DataGridView1.DoubleClick
    End Sub

    Private Sub DMViewDocs_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Puts the cursor back to the default when the form is disposed.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub


    ''' <summary>
    ''' Checks every branch. ClearSelected removes only the highlight, not any check marks.
    ''' </summary>
    Private Sub BranAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BranAll.Click
        Dim n As Integer
        BranchList.ClearSelected()
        For n = 0 To BranchList.Items.Count - 1
            BranchList.SetItemCheckState(n, CheckState.Checked)
        Next n
    End Sub

    ''' <summary>
    ''' Resets the list so that only the user's own branch, sBranCode, is checked, the same state
    ''' Load sets up.
    ''' </summary>
    Private Sub BranDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BranDefault.Click
        Dim n As Integer
        BranchList.ClearSelected()
        For n = 0 To BranchList.Items.Count - 1

            BranchList.SelectedItem = n
            ' Uses the same rule as the query: the item's branch code, the number before " - ".
            If Val(BranchList.Items(n).ToString) = sBranCode Then
                BranchList.SetItemCheckState(n, CheckState.Checked)
            Else
                BranchList.SetItemCheckState(n, CheckState.Unchecked)
            End If
        Next n
    End Sub
End Class
