Imports System.Reflection

' Each test opens the form as the host example does, against the SQL Server stand-in loaded with
' examples/Host/sample-data.sql, and drives it through its controls and handlers.
Public Class HRAtndRegsTests
    Implements IDisposable

    Private ReadOnly form As HRAtndRegs

    Public Sub New()
        sComponentpath = IO.Path.GetDirectoryName(GetType(HRAtndRegs).Assembly.Location)
        sMenudesc = "Attendance Register"
        sCompName = "Demo Company"
        sUserId = "ADMIN"
        sAccess = "1111"
        dsnCompType = "System.Data.SqlClient"
        dsnCompStr = "Data Source=127.0.0.1," & If(Environment.GetEnvironmentVariable("SQLSERVER_PORT"), "14330") & ";Initial Catalog=hrdb;User ID=sa;Password=stand-in"
        form = New HRAtndRegs()
        form.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function Find(Of T As Control)(ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private ReadOnly Property Grid As DataGridView
        Get
            Return Find(Of DataGridView)("DataGridView1")
        End Get
    End Property

    Private Function EmployeeCodes() As Integer()
        Return Find(Of DataGridView)("GridFind").Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CInt(r.Cells(0).Value)).ToArray()
    End Function

    Private Shared Sub DoubleClick(ByVal grid As DataGridView, ByVal row As Integer)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {New DataGridViewCellEventArgs(0, row)})
    End Sub

    Private Sub OpenMonth(ByVal empcode As Integer, ByVal monid As Integer, ByVal yearid As Integer)
        Find(Of ComboBox)("monthds").SelectedValue = monid
        Find(Of TextBox)("yearid").Text = yearid
        DoubleClick(Find(Of DataGridView)("GridFind"), Array.IndexOf(EmployeeCodes(), empcode))
    End Sub

    ' A day of the grid as "code time-in time-out".
    Private Function Day(ByVal row As Integer) As String
        With Grid.Rows(row)
            Return .Cells("atndtypecode").Value & " " & .Cells("timein").Value & " " & .Cells("timeout").Value
        End With
    End Function

    ' Runs the action; the message box that it shows is closed, and its text returned.
    Private Shared Function MessageFrom(ByVal action As Action) As String
        Dim text As String = Nothing
        Using timer As New Timer()
            timer.Interval = 100
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms
                                           If f.GetType().Name = "MessageBoxForm" Then
                                               text = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                               f.Close()
                                               Exit For
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return text
    End Function

    Private Function Save() As String
        Return MessageFrom(Sub() Find(Of Button)("cmdSav").PerformClick())
    End Function

    <Fact>
    Public Sub OpenShowsTitleListsAndEmptyGrid()
        Dim version As String = FileVersionInfo.GetVersionInfo(GetType(HRAtndRegs).Assembly.Location).FileVersion
        Assert.Equal("Attendance Register @ Demo Company (ADMIN) Ver. " & version, form.Text)
        Assert.Equal("", Find(Of ComboBox)("brandesc").Text)
        Assert.Equal(UCase(MonthName(Month(Now))), Find(Of ComboBox)("monthds").Text)
        Assert.Equal(CStr(Year(Now)), Find(Of TextBox)("yearid").Text)
        ' 104 is cancelled; 103 has no branch.
        Assert.Equal({101, 102, 103}, EmployeeCodes())
        Assert.Equal(7, Grid.Columns.Count)
        Assert.Equal(2, Grid.Columns.Cast(Of DataGridViewColumn)().Count(Function(c) Not c.Visible))
        Assert.Equal(0, Grid.Rows.Count)
    End Sub

    <Fact>
    Public Sub FindByNameKeepsQuoteInsideTheString()
        Find(Of TextBox)("findname").Text = "o'b"
        Assert.Equal({102}, EmployeeCodes())
        Find(Of Button)("Find_Now").PerformClick()
        Assert.Equal({102}, EmployeeCodes())
    End Sub

    <Fact>
    Public Sub BranchFilterLeavesOutEmployeesWithoutBranch()
        Find(Of ComboBox)("brandesc").Text = "Head"
        Assert.Equal({101}, EmployeeCodes())
    End Sub

    <Fact>
    Public Sub RefreshRebuildsListAndEmptiesGrid()
        OpenMonth(101, 6, 2025)
        Assert.Equal(30, Grid.Rows.Count)
        Assert.Equal("", exec_sql(dsnCompType, dsnCompStr, "insert into HREmp(empcode,empname,brancode,iscancel) values(105,'New Joiner','HO',0)"))
        Try
            Find(Of Button)("btnRefresh").PerformClick()
            Assert.Equal({101, 102, 103, 105}, EmployeeCodes())
            Assert.Equal(0, Grid.Rows.Count)
        Finally
            exec_sql(dsnCompType, dsnCompStr, "delete from HREmp where empcode=105")
        End Try
    End Sub

    <Fact>
    Public Sub OpenEmployeeMonthGeneratesPeriodsOfLeapFebruary()
        OpenMonth(101, 2, 2024)
        Assert.Equal("101", Find(Of TextBox)("empcode").Text)
        Assert.Equal("Asha Verma", Find(Of TextBox)("empname").Text)
        Assert.Equal(29, Grid.Rows.Count)
        Assert.Equal(" 09:00 11:00", Day(0))
        Assert.Equal("O 09:00 11:00", Day(3))
    End Sub

    ' Opens March 2024 (the 1st a Friday, the 3rd a Sunday), marks the 1st "O", clicks the button
    ' and returns the first three days.
    Private Function MarkMarch(ByVal button As String) As String()
        OpenMonth(103, 3, 2024)
        Grid.Rows(0).Cells("atndtypecode").Value = "O"
        Find(Of Button)(button).PerformClick()
        Return {Day(0), Day(1), Day(2)}
    End Function

    <Fact>
    Public Sub MarkAllPresentKeepsWeekdayOffAndSundays()
        Assert.Equal({"O 09:00 11:00", "P 11:00 20:00", "O  "}, MarkMarch("MarkPresent"))
    End Sub

    <Fact>
    Public Sub MarkAllAbsentKeepsWeekdayOffAndSundays()
        Assert.Equal({"O 09:00 11:00", "A  ", "O  "}, MarkMarch("MarkAbsent"))
    End Sub

    <Fact>
    Public Sub UnMarkAllBlanksWeekdaysAndKeepsSundays()
        Assert.Equal({"  ", "  ", "O  "}, MarkMarch("UnMarkAll"))
    End Sub

    <Fact>
    Public Sub SaveEmptiesGridAndReopenShowsSavedDays()
        OpenMonth(102, 1, 2025)
        Find(Of Button)("MarkAbsent").PerformClick()
        Grid.Rows(1).Cells("atndtypecode").Value = "P"
        Grid.Rows(1).Cells("timein").Value = "10:00"
        Grid.Rows(1).Cells("timeout").Value = "18:00"
        Assert.Equal("Saving Successfully", Save())
        Assert.Equal(0, Grid.Rows.Count)
        OpenMonth(102, 1, 2025)
        Assert.Equal({"A  ", "P 10:00 18:00", "O  "}, {Day(0), Day(1), Day(4)})
    End Sub

    <Fact>
    Public Sub DaysThatLeaveTheGridStayCancelledAfterSave()
        OpenMonth(103, 4, 2025)
        Assert.Equal("Saving Successfully", Save())
        OpenMonth(103, 4, 2025)
        Grid.Rows.RemoveAt(9)
        Assert.Equal("Saving Successfully", Save())
        Dim cancelled As DataTable = getdata(dsnCompType, dsnCompStr, "select dayid from HRTran where doctype='HRATN' and empcode=103 and yearid=2025 and monid=4 and iscancel=1")
        Assert.Equal({10}, cancelled.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("dayid"))).ToArray())
    End Sub

    <Fact>
    Public Sub StatementRefusedByDatabaseFailsTheSave()
        OpenMonth(101, 5, 2025)
        Grid.Rows(0).Cells("timein").Value = New String("9"c, 30)
        Assert.StartsWith("Saving Failed...", Save())
        ' The step that cancels the month's saved rows is refused too.
        Assert.Equal("", exec_sql(dsnCompType, dsnCompStr, "rename table HRTran to HRTran_off"))
        Try
            Assert.StartsWith("Saving Failed...", Save())
        Finally
            exec_sql(dsnCompType, dsnCompStr, "rename table HRTran_off to HRTran")
        End Try
    End Sub

    <Fact>
    Public Sub NoEmployeeChosenGivesMessages()
        Assert.Equal("Invalid Month/Year or Employee selected/entered!", Save())
        Find(Of TextBox)("yearid").Text = ""
        Assert.Equal("Salary Month/Year or Employee not selected Properly!", MessageFrom(Sub() DoubleClick(Find(Of DataGridView)("GridFind"), 0)))
    End Sub

    <Fact>
    Public Sub CloseClosesTheForm()
        CType(Find(Of ToolStrip)("ToolStrip").Items("cmdExt"), ToolStripButton).PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    ' A real Enter from the X server (xdotool), through the form's own message loop.
    <Fact>
    Public Sub EnterInTextBoxMovesFocusOn()
        Dim findname As TextBox = Find(Of TextBox)("findname")
        Dim ticks As Integer = 0
        Dim movedOn As Boolean
        Using timer As New Timer()
            timer.Interval = 200
            AddHandler timer.Tick, Sub()
                                       ticks += 1
                                       If ticks = 1 Then
                                           Process.Start("xdotool", "windowfocus --sync " & form.Handle.ToInt64()).WaitForExit()
                                           findname.Focus()
                                           Process.Start("xdotool", "key Return").WaitForExit()
                                       ElseIf ticks = 3 Then
                                           movedOn = Not findname.Focused
                                           form.Close()
                                       End If
                                   End Sub
            timer.Start()
            Application.Run(form)
        End Using
        Assert.True(movedOn)
    End Sub
End Class
