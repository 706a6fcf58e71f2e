' Runs a Windows Forms screen for keying one employee's daily attendance for one month. The top
' grid (GridFind) lists active employees, filtered by name and branch text. Double-clicking an
' employee loads one row per period date of the chosen year and month into DataGridView1, taking
' saved HRTran values where they exist. The Mark buttons then rewrite the type and time cells in
' bulk before cmdSav writes them back. Saving first flags every HRATN row of that employee, month
' and year as cancelled, then inserts or updates one active row per grid date.
Imports System.Data
Imports System.IO
Imports MySql.Data.MySqlClient
Public Class HRAtndRegs

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' ActiInit, CurRec and AddMode are set to VariantType.Empty on load; nothing else here reads
    ''' or assigns them.
    ''' </summary>
    Dim ActiInit As VariantType
    Dim CurRec As VariantType
    Dim AddMode As VariantType
    Dim mQuery As String
    Dim MaxCode As VariantType
    Dim CurrCode As VariantType
    ''' <summary>
    ''' Holds the last employee search result, which is the data GridFind is bound to.
    ''' </summary>
    Dim dtFindHelpData As DataTable
    Dim mFindQuery, mFindCond As String
    ''' <summary>
    ''' The four Alow flags come from the first four characters of sAccess in HRAtndRegs_Load.
    ''' </summary>
    Dim AlowAdd As Boolean
    Dim AlowEdt As Boolean
    Dim AlowDel As Boolean
    Dim AlowPrnt As Boolean
    Dim AlowView As Boolean
    Dim mMenulevel As Integer
    Dim oldCode As String
    ''' <summary>
    ''' mtranno is the running row number that PopulateDataGridView writes into the "#." column.
    ''' </summary>
    Dim mtranno, swdesign As Integer
    ''' <summary>
    ''' Holds the text returned by exec_sql; a non-blank value is treated as a failed statement.
    ''' </summary>
    Dim mErrMessage As String

    ''' <summary>
    ''' Turns Enter into Tab for text boxes, combo boxes and date pickers, so Enter moves focus to
    ''' the next field instead of being handled by the control.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' The key code comes from msg.WParam rather than keyData, so Shift or Ctrl held with Enter
        ' still matches Keys.Enter.
        Dim key As Keys = CType(msg.WParam.ToInt32(), Keys)
        Select Case key
            Case Keys.Enter
                Dim s As String
                s = ActiveControl.GetType().Name.ToUpper
                If s = "TextBox".ToUpper Then
                    SendKeys.Send("{tab}")
                    Return True
                ElseIf s = "ComboBox".ToUpper Then
                    SendKeys.Send("{tab}")
                    Return True
                ElseIf s = "DateTimePicker".ToUpper Then
                    SendKeys.Send("{tab}")
                    Return True
                Else
                    ' Enter pressed in any other control, such as either grid, gets the default
                    ' handling.
                    Return MyBase.ProcessCmdKey(msg, keyData)
                End If
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
    End Function
    Private Sub HRAtndRegs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FileVerInfo As FileVersionInfo
        Dim sFileVersion As String = ""

        Dim dll_name As String
        ' The version shown in the title bar is read from the file named after this assembly,
        ' looked up in sComponentpath.
        dll_name = Me.GetType.Assembly.GetName.Name
        dll_name += ".dll"

        ' If that file is absent, sFileVersion stays blank and the title ends with "Ver. " and
        ' nothing after it.
        If IO.File.Exists(sComponentpath + "\" + dll_name) Then
            FileVerInfo = FileVersionInfo.GetVersionInfo(sComponentpath + "\" + dll_name)
            sFileVersion = FileVerInfo.FileVersion.ToString
        End If

        Me.Text = sMenudesc & " @ " & sCompName & " (" & sUserId & ") Ver. " & sFileVersion

        ' Each access flag is "1" in its position of sAccess: "1101" allows add, edit and print
        ' but not delete. A string shorter than four characters makes Mid return "" for the
        ' missing positions, so those flags are False.
        AlowAdd = Mid(sAccess, 1, 1) = "1"
        AlowEdt = Mid(sAccess, 2, 1) = "1"
        AlowDel = Mid(sAccess, 3, 1) = "1"
        AlowPrnt = Mid(sAccess, 4, 1) = "1"

        ActiInit = VariantType.Empty
        CurRec = VariantType.Empty
        AddMode = VariantType.Empty
        swdesign = 0
        ' BindBranches clears brandesc.Text, and setting yearid and monthds text below fires their
        ' TextChanged handlers. Each of these reruns ShowGridView, so the employee list is queried
        ' several times during load.
        BindBranches()
        bindHRMonths()
        yearid.Text = Year(Now)
        ' The combo text is set to the current month's name in upper case, such as MARCH. This can
        ' only select an entry if mondesc holds that exact text.
        monthds.Text = UCase(MonthName(Month(Now)))
        ShowGridView()
        ' Builds the empty attendance columns; rows appear only after an employee is
        ' double-clicked.
        SetupGridView()
    End Sub
    Private Sub BindBranches()
        Dim dt As DataTable
        dt = getdata(dsnCompType, dsnCompStr, "select * from adbranches order by brandesc")

        brandesc.DisplayMember = "brandesc"
        brandesc.ValueMember = "brancode"
        brandesc.DataSource = dt.DefaultView
        ' Binding selects the first branch by default. Clearing the text makes the branch filter
        ' in ShowGridView start empty, so every branch is listed.
        brandesc.Text = ""
    End Sub
    Private Sub bindHRMonths()
        Dim dt As DataTable
        dt = HRModule.GetHRMonths
        monthds.DisplayMember = "mondesc"
        monthds.ValueMember = "monid"
        monthds.DataSource = dt.DefaultView
    End Sub
    Private Sub btnRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRefresh.Click
        ShowGridView()
        ' SetupGridView clears and rebuilds the columns, which also empties the attendance grid,
        ' so the employee must be picked again.
        SetupGridView()
    End Sub
    ''' <summary>
    ''' Builds the employee search query from the two filter boxes and binds the result to GridFind.
    ''' </summary>
    Private Sub ShowGridView()
        mFindQuery = "select a.EmpCode,a.EmpName,b.brandesc as Branch "
        mFindQuery += "from HREmp a left join adbranches b on b.brancode=a.brancode "
        ' Employees whose iscancel is null, zero or negative count as active; positive values are
        ' hidden.
        mFindQuery += "where (a.iscancel is null or a.iscancel<=0) "
        If Len(Trim(findname.Text)) <> 0 Then
            ' Matches the name anywhere in EmpName. Single quotes are doubled, so O'Neil becomes
            ' O''Neil inside the SQL literal.
            mFindQuery = mFindQuery + "and a.EmpName like '%" & Replace(Trim(findname.Text), "'", "''") & "%' "
        End If
        If Len(Trim(brandesc.Text)) <> 0 Then
            ' With a branch filter set, employees with no branch drop out: the left join gives
            ' them a NULL brandesc, and NULL never matches LIKE.
            mFindQuery = mFindQuery + "and b.brandesc like '%" & Replace(Trim(brandesc.Text), "'", "''") & "%' "
        End If
        mFindQuery += "order by a.empcode "

        dtFindHelpData = getdata(dsnCompType, dsnCompStr, mFindQuery)
        GridFind.DataSource = dtFindHelpData.DefaultView
        ' Column widths are applied after every rebind.
        SetupGridFindView()
    End Sub
    Private Sub Find_Now_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Find_Now.Click
        ShowGridView()
    End Sub
    Private Sub Findname_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles findname.TextChanged
        ShowGridView()
    End Sub
    Private Sub SetupGridFindView()
        With GridFind.ColumnHeadersDefaultCellStyle
            .BackColor = Color.Navy
            .ForeColor = Color.White
            .Font = New Font(GridFind.Font, FontStyle.Bold)
            .Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With GridFind

            .ReadOnly = True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = True
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = True
            ' Columns are addressed by position, so the widths rely on the select order EmpCode,
            ' EmpName, Branch in ShowGridView.
            .Columns(0).Width = 50
            .Columns(1).Width = 200
            .Columns(2).Width = 100
        End With
    End Sub
    ''' <summary>
    ''' Shows the selected employee's name, then loads that employee's attendance rows for the
    ''' chosen month.
    ''' </summary>
    Private Sub RefrForm()
        Dim rs As DataTable
        ' Val turns non-numeric text into 0, so a bad code gives a query that returns no rows.
        mQuery = "select * from hremp where empcode=" & Val(empcode.Text) & " "

        rs = getdata(dsnCompType, dsnCompStr, mQuery)
        ' With no matching employee, empname keeps whatever it showed before.
        If Not rs.Rows.Count < 1 Then
            empname.Text = IIf(IsDBNull(rs.Rows(0).Item("empname")) = True, "", rs.Rows(0).Item("empname"))
        End If
        PopulateDataGridView()
    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView1's seven columns from scratch each time it is called. The column Name
    ''' values are the keys that the save and Mark handlers use to read cells. The add order must
    ''' match the seven-element array built in PopulateDataGridView.
    ''' </summary>
    Private Sub SetupGridView()
        Dim DataGridViewTextBoxColumn1 As New DataGridViewTextBoxColumn
        Dim DataGridViewTextBoxColumn2 As New DataGridViewTextBoxColumn
        Dim DataGridViewComboBoxColumn1 As New DataGridViewComboBoxColumn
        Dim DataGridViewTextBoxColumn4 As New DataGridViewTextBoxColumn
        Dim DataGridViewButtonColumn1 As New DataGridViewButtonColumn
        Dim DataGridViewTextBoxColumn5 As New DataGridViewTextBoxColumn
        Dim DataGridViewButtonColumn2 As New DataGridViewButtonColumn
        With DataGridViewTextBoxColumn1
            .HeaderText = "#."
            .Name = "tranno"
            .DataPropertyName = "tranno"
            .Width = 35
            ' Row numbers arrive as strings from the row array, and the column converts them to
            ' Double for display.
            .ValueType = GetType(System.Double)
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With DataGridViewTextBoxColumn2
            .HeaderText = "Date"
            .Name = "perddate"
            .DataPropertyName = "perddate"
            .Width = 70
            .ReadOnly = True
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            ' Dates are kept as strings here; MarkPresent, MarkAbsent and UnMarkAll convert them
            ' to Date, and cmdsav_Click converts them to DateTime.
            .ValueType = GetType(System.String)
            .MaxInputLength = 50
        End With
        With DataGridViewComboBoxColumn1
            .HeaderText = "AttendanceType"
            .Name = "atndtypecode"
            .DataPropertyName = "atndtypecode"
            ' The drop-down offers the codes from GetHRAtndTypes. A cell value missing from that
            ' list raises DataError, which DataGridView1_DataError cancels.
            .DataSource = HRModule.GetHRAtndTypes()
            .DisplayMember = "atndtypecode"
            .ValueMember = "atndtypecode"
            .ValueType = GetType(System.String)
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        With DataGridViewTextBoxColumn4
            .HeaderText = "In Time"
            .Name = "timein"
            .DataPropertyName = "timein"
            .ValueType = GetType(System.String)
            .Width = 50
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With
        With DataGridViewButtonColumn1
            .HeaderText = ">"
            .Text = ">"
            .Name = "h_timein"
            .DataPropertyName = "h_timein"
            .Width = 20
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' Both ">" button columns are hidden and receive only "" placeholders from
            ' PopulateDataGridView.
            .Visible = False
        End With
        With DataGridViewTextBoxColumn5
            .HeaderText = "Out Time"
            .Name = "timeout"
            .DataPropertyName = "timeout"
            .ValueType = GetType(System.String)
            .Width = 50
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With
        With DataGridViewButtonColumn2
            .HeaderText = ">"
            .Text = ">"
            .Name = "h_timeout"
            .DataPropertyName = "h_timeout"
            .Width = 20
            .ReadOnly = False
            .Frozen = False
            .Resizable = DataGridViewTriState.True
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Visible = False
        End With

        With DataGridView1
            .AllowUserToAddRows = False
            ' Columns are added by hand and rows are added directly, so automatic column
            ' generation is turned off.
            .AutoGenerateColumns = False
            .AllowUserToDeleteRows = False
            .Columns.Clear()
            .Columns.Add(DataGridViewTextBoxColumn1)
            .Columns.Add(DataGridViewTextBoxColumn2)
            .Columns.Add(DataGridViewComboBoxColumn1)
            .Columns.Add(DataGridViewTextBoxColumn4)
            .Columns.Add(DataGridViewButtonColumn1)
            .Columns.Add(DataGridViewTextBoxColumn5)
            .Columns.Add(DataGridViewButtonColumn2)
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Fills DataGridView1 with one row per period date of the selected year and month.
    ''' </summary>
    Private Sub PopulateDataGridView()
        Dim rsTrans As DataTable
        Dim cntr As Integer
        Dim matndtypecode As String
        Dim mdte As Date
        Dim newrow As String()


        mQuery = "yearid=" & Val(yearid.Text) & " "
        mQuery = mQuery + "and monid=" & Val(monthds.SelectedValue) & " "
        ' If check_tranexist returns False for this year and month, HRGenrPeriod is called with
        ' the same numbers. This happens before the hrperiods query below, which supplies every
        ' grid row.
        If check_tranexist(dsnCompType, dsnCompStr, "HRPeriods", mQuery) = False Then
            HRGenrPeriod(CInt(Val(yearid.Text)), CInt(Val(monthds.SelectedValue)))
        End If
        DataGridView1.Rows.Clear()
        ' Rows.Clear and SetupGridView drop any unsaved edits from an earlier employee or month.
        SetupGridView()
        ' Dates with no HRTran row show an empty type, 09:00 in and 11:00 out. The join does not
        ' test iscancel, so values on cancelled rows still appear.
        mQuery = "Select b.perddate,isnull(c.atndtypecode,'') as atndtypecode,isnull(c.timein,'09:00') as timein,isnull(c.timeout,'11:00') as timeout "
        mQuery += "From hrperiods b "
        ' The join matches on employee and exact docdate only, so a docdate carrying a time part
        ' would not line up with perddate.
        mQuery = mQuery + "left join HRTran c on c.doctype='HRATN' and c.empcode=" & Val(empcode.Text) & " and c.docdate=b.perddate "
        mQuery = mQuery & "where b.yearid=" & Val(yearid.Text) & " and b.monid=" & Val(monthds.SelectedValue) & " "
        mQuery += "order by b.perddate "
        mtranno = 0
        rsTrans = getdata(dsnCompType, dsnCompStr, mQuery)

        For cntr = 0 To rsTrans.Rows.Count - 1
            If Not IsDBNull(rsTrans.Rows(cntr).Item("perddate")) Then
                matndtypecode = IIf(IsDBNull(rsTrans.Rows(cntr).Item("atndtypecode")), "", rsTrans.Rows(cntr).Item("atndtypecode"))
                mdte = CDate(rsTrans.Rows(cntr).Item("perddate"))
                ' Sundays always show "O", whatever code was saved.
                If mdte.DayOfWeek = DayOfWeek.Sunday Then
                    matndtypecode = "O"
                End If
                ' Numbers only the rows that have a date: a month with 30 period dates gives rows
                ' 1 to 30.
                mtranno = mtranno + 1
                newrow = New String() {mtranno, IIf(IsDBNull(rsTrans.Rows(cntr).Item("perddate")) = True, "", rsTrans.Rows(cntr).Item("perddate")), matndtypecode _
                                       , IIf(IsDBNull(rsTrans.Rows(cntr).Item("timein")) = True, "", rsTrans.Rows(cntr).Item("timein")) _
                                       , "" _
                                       , IIf(IsDBNull(rsTrans.Rows(cntr).Item("timeout")) = True, "", rsTrans.Rows(cntr).Item("timeout")) _
                                       , ""}
                DataGridView1.Rows.Add(newrow)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Handling this event stops the grid showing its default error dialog, and Cancel stops the
    ''' bad value from being committed.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        e.Cancel = True
    End Sub
    Private Sub DataGridView1_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
    End Sub
    ''' <summary>
    ''' Saves the grid as the employee's attendance for the chosen month and year.
    ''' </summary>
    Private Sub cmdsav_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSav.Click
        Dim mdocdate As DateTime
        Dim crcnt As Integer
        sIsErrors = 0

        ' sIsErrors was just set to 0, so the first term always holds and the warning shows when
        ' the year, month or employee code is zero or negative.
        If sIsErrors <= 0 And Val(yearid.Text) <= 0 Or Val(monthds.SelectedValue) <= 0 Or Val(empcode.Text) <= 0 Then
            MsgBox("Invalid Month/Year or Employee selected/entered!", MsgBoxStyle.OkOnly, "WARNING")
            sIsErrors += 1
        End If

        If sIsErrors > 0 Then Exit Sub

        sIsErrors = 0
        txtMessage.Text = ""
        mErrMessage = ""
        ' Flags every existing HRATN row of this employee, month and year as cancelled. Only the
        ' dates re-saved in the loop below get iscancel=0 again.
        mQuery = "Update HRTran set iscancel=1 "
        mQuery = mQuery + "where doctype='HRATN' and monid=" & Val(monthds.SelectedValue) & " "
        mQuery = mQuery + "and yearid=" & Val(yearid.Text) & " "
        mQuery = mQuery + "and empcode=" & Val(empcode.Text) & " "

        mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
        ' If the cancel step fails, the save stops and shows why.
        If Len(Trim(mErrMessage)) > 0 Then
            txtMessage.Text = mErrMessage
            MsgBox("Saving Failed..." & Trim(txtMessage.Text), MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' Statements run one at a time. On a failure, rows already written keep their new values,
        ' and later dates stay cancelled from the step above.
        For crcnt = 0 To DataGridView1.Rows.Count - 1
            If IsDBNull(DataGridView1.Rows.Item(crcnt).Cells("perddate").Value) = True Then Continue For
            mdocdate = Trim(DataGridView1.Rows.Item(crcnt).Cells("perddate").Value)
            mQuery = "doctype='HRATN' and empcode=" & Val(empcode.Text) & " "
            ' Style 112 renders docdate as yyyymmdd, so the match works only if sdtqueryiso gives
            ' the same eight-character text. Matching by date also ignores any time part stored in
            ' docdate.
            mQuery = mQuery + "and convert(varchar(8),docdate,112)='" & Format(mdocdate, sdtqueryiso) & "' "
            If check_tranexist(dsnCompType, dsnCompStr, "HRTran", mQuery) = False Then
                ' A date with no HRTran row gets a bare row first, so the update below always has
                ' a row to fill.
                mQuery = "Insert Into HRTran(doctype,empcode,docdate,iscancel) "
                mQuery = mQuery & "Values('HRATN'," & Val(empcode.Text) & ",'" & Format(mdocdate, sDtQuery) & "',0) "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                If Len(Trim(mErrMessage)) > 0 Then
                    sIsErrors += 1
                    Exit For
                End If
            End If
            mQuery = "update HRTran set "
            mQuery = mQuery + "yearid=" & Val(yearid.Text) & ","
            mQuery = mQuery + "monid=" & Val(monthds.SelectedValue) & ","
            ' dayid is the day of the month, so the 15th is stored as 15.
            mQuery = mQuery + "dayid=" & mdocdate.Day & ","
            If IsDBNull(DataGridView1.Rows.Item(crcnt).Cells("atndtypecode").Value) = True Then
                mQuery = mQuery + "atndtypecode='',"
            Else
                mQuery = mQuery + "atndtypecode='" & Replace(Trim(DataGridView1.Rows.Item(crcnt).Cells("atndtypecode").Value), "'", "''") & "',"
            End If
            If IsDBNull(DataGridView1.Rows.Item(crcnt).Cells("timein").Value) = True Then
                mQuery = mQuery + "timein='',"
            Else
                mQuery = mQuery + "timein='" & Replace(Trim(DataGridView1.Rows.Item(crcnt).Cells("timein").Value), "'", "''") & "',"
            End If
            If IsDBNull(DataGridView1.Rows.Item(crcnt).Cells("timeout").Value) = True Then
                mQuery = mQuery + "timeout='',"
            Else
                mQuery = mQuery + "timeout='" & Replace(Trim(DataGridView1.Rows.Item(crcnt).Cells("timeout").Value), "'", "''") & "',"
            End If
            mQuery = mQuery + "iscancel=0 "
            ' The update finds the row by employee and date only, not by year and month, so it
            ' also re-activates a row cancelled by the first step.
            mQuery = mQuery + "where doctype='HRATN' and empcode=" & Val(empcode.Text) & " "
            mQuery = mQuery + "and convert(varchar(8),docdate,112)='" & Format(mdocdate, sdtqueryiso) & "' "

            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                sIsErrors += 1
                Exit For
            End If

        Next
        ' The failing statement's error, if any, is shown in the status label.
        txtMessage.Text = mErrMessage
        ' A non-blank message left from a failed statement counts as an error here too.
        If Len(Trim(txtMessage.Text)) > 0 Then sIsErrors += 1

        If sIsErrors <> 0 Then
            MsgBox("Saving Failed..." & Trim(txtMessage.Text), MsgBoxStyle.OkOnly)
        Else
            MsgBox("Saving Successfully", MsgBoxStyle.OkOnly)
            ' After a successful save the grid is emptied, so the employee must be double-clicked
            ' again to see the saved values.
            DataGridView1.Rows.Clear()
            SetupGridView()

        End If


    End Sub
    Private Sub cmdExt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Fills every day as present. Sundays are forced to "O" with empty times, and other days
    ''' already marked "O" are left as they are.
    ''' </summary>
    Private Sub MarkPresent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MarkPresent.Click
        Dim crcnt As Integer
        Dim mdte As Date = Now
        For crcnt = 0 To DataGridView1.Rows.Count - 1

            If IsDBNull(DataGridView1.Rows.Item(crcnt).Cells("perddate").Value) = True Then Continue For
            mdte = DataGridView1.Rows.Item(crcnt).Cells("perddate").Value
            If mdte.DayOfWeek = DayOfWeek.Sunday Then
                DataGridView1.Rows.Item(crcnt).Cells("atndtypecode").Value = "O"
                DataGridView1.Rows.Item(crcnt).Cells("timeout").Value = ""
                DataGridView1.Rows.Item(crcnt).Cells("timein").Value = ""
            ElseIf DataGridView1.Rows.Item(crcnt).Cells("atndtypecode").Value = "O" Then
                Continue For
            Else
                DataGridView1.Rows.Item(crcnt).Cells("atndtypecode").Value = "P"
                DataGridView1.Rows.Item(crcnt).Cells("timeout").Value = "20:00"
                ' These times (11:00 to 20:00) differ from the 09:00 to 11:00 defaults that
                ' PopulateDataGridView gives unsaved dates.
                DataGridView1.Rows.Item(crcnt).Cells("timein").Value = "11:00"
            End If
        Next
        ' Update only redraws the grid; nothing reaches the database until cmdSav is clicked.
        DataGridView1.Update()
    End Sub
    ''' <summary>
    ''' Clears the type and times on every day, including weekday "O" entries that the other two
    ''' buttons keep. Sundays go back to "O".
    ''' </summary>
    Private Sub UnMarkAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UnMarkAll.Click
        Dim crcnt As Integer
        Dim mdte As Date = Now
        For crcnt = 0 To DataGridView1.Rows.Count - 1
            If IsDBNull(DataGridView1.Rows.Item(crcnt).Cells("perddate").Value) = True Then Continue For
            mdte = DataGridView1.Rows.Item(crcnt).Cells("perddate").Value
            If mdte.DayOfWeek = DayOfWeek.Sunday Then
                DataGridView1.Rows.Item(crcnt).Cells("atndtypecode").Value = "O"
                DataGridView1.Rows.Item(crcnt).Cells("timeout").Value = ""
                DataGridView1.Rows.Item(crcnt).Cells("timein").Value = ""
            Else
                DataGridView1.Rows.Item(crcnt).Cells("atndtypecode").Value = ""
                DataGridView1.Rows.Item(crcnt).Cells("timeout").Value = ""
                DataGridView1.Rows.Item(crcnt).Cells("timein").Value = ""
            End If

        Next
        DataGridView1.Update()
    End Sub
    ''' <summary>
    ''' Marks every day absent with empty times, keeping Sundays and existing "O" days the same way
    ''' MarkPresent does.
    ''' </summary>
    Private Sub MarkAbsent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MarkAbsent.Click
        Dim crcnt As Integer
        Dim mdte As Date = Now
        For crcnt = 0 To DataGridView1.Rows.Count - 1
            If IsDBNull(DataGridView1.Rows.Item(crcnt).Cells("perddate").Value) = True Then Continue For
            mdte = DataGridView1.Rows.Item(crcnt).Cells("perddate").Value
            If mdte.DayOfWeek = DayOfWeek.Sunday Then
                DataGridView1.Rows.Item(crcnt).Cells("atndtypecode").Value = "O"
                DataGridView1.Rows.Item(crcnt).Cells("timeout").Value = ""
                DataGridView1.Rows.Item(crcnt).Cells("timein").Value = ""
            ElseIf DataGridView1.Rows.Item(crcnt).Cells("atndtypecode").Value = "O" Then
                Continue For
            Else
                DataGridView1.Rows.Item(crcnt).Cells("atndtypecode").Value = "A"
                DataGridView1.Rows.Item(crcnt).Cells("timeout").Value = ""
                DataGridView1.Rows.Item(crcnt).Cells("timein").Value = ""
            End If
        Next
        DataGridView1.Update()
    End Sub
    ''' <summary>
    ''' Takes the double-clicked employee's code and loads that employee's month into the attendance
    ''' grid.
    ''' </summary>
    Private Sub GridFind_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridFind.CellDoubleClick
        If GridFind.Rows.Count > 0 Then
            ' RowIndex is -1 for a header double-click, so no code is copied from the header.
            If e.RowIndex >= 0 Then
                With GridFind
                    If Not IsDBNull(.Rows(e.RowIndex).Cells("empcode").Value) Then
                        empcode.Text = Val(.Rows(e.RowIndex).Cells("empcode").Value)
                    End If
                End With
            End If
        End If
        ' Loads the month only when the employee, month and year are all non-zero. Otherwise it
        ' warns, including when the employee code box was empty before the double-click.
        If Not Val(empcode.Text) = 0 And monthds.SelectedValue <> 0 And Not Val(yearid.Text) = 0 Then
            RefrForm()
        Else
            MsgBox("Salary Month/Year or Employee not selected Properly!")
        End If

    End Sub
    Private Sub monthds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles monthds.SelectedIndexChanged
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    Private Sub brandesc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles brandesc.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Each change to the branch text re-filters the employee list as a substring match.
    ''' </summary>
    Private Sub brandesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles brandesc.TextChanged
        ShowGridView()
    End Sub

    ''' <summary>
    ''' The employee query does not use month or year, so this and yearid_TextChanged re-read the
    ''' same list. The attendance grid reloads only on the next double-click.
    ''' </summary>
    Private Sub monthds_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles monthds.TextChanged
        ShowGridView()
    End Sub

    Private Sub yearid_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yearid.TextChanged
        ShowGridView()
    End Sub

    Private Sub GridFind_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridFind.CellContentClick

    End Sub
End Class
