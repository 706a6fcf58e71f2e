Imports System.Data.Common

Public Module HRModule
    ''' <summary>
    ''' The twelve months: monid 1 to 12 and mondesc, the month's name in capitals.
    ''' </summary>
    Public Function GetHRMonths() As DataTable
        Dim dt As New DataTable("HRMonths")
        dt.Columns.Add("monid", GetType(Integer))
        dt.Columns.Add("mondesc", GetType(String))
        For monid As Integer = 1 To 12
            dt.Rows.Add(monid, UCase(MonthName(monid)))
        Next
        Return dt
    End Function

    Public Function GetHRAtndTypes() As DataTable
        Return getdata(dsnCompType, dsnCompStr, "select atndtypecode from HRAtndTypes order by atndtypecode")
    End Function

    ''' <summary>
    ''' Writes one HRPeriods row for each day of the month.
    ''' </summary>
    Public Sub HRGenrPeriod(ByVal yearid As Integer, ByVal monid As Integer)
        Using cmd As DbCommand = OpenCommand(dsnCompType, dsnCompStr, "insert into HRPeriods(yearid,monid,perddate) values(@yearid,@monid,@perddate)"), cn As DbConnection = cmd.Connection
            For Each name As String In {"@yearid", "@monid", "@perddate"}
                Dim p As DbParameter = cmd.CreateParameter()
                p.ParameterName = name
                cmd.Parameters.Add(p)
            Next
            cmd.Parameters("@yearid").Value = yearid
            cmd.Parameters("@monid").Value = monid
            For dayid As Integer = 1 To Date.DaysInMonth(yearid, monid)
                cmd.Parameters("@perddate").Value = New Date(yearid, monid, dayid)
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub
End Module
