Imports System.Data.Common

''' <summary>
''' The session values that the ERP menu program sets before it opens a form, and the data
''' helpers that the forms reach the company database through.
''' </summary>
Public Module Globals
    ' The folder that holds the module DLLs.
    Public sComponentpath As String = ""
    Public sMenudesc As String = ""
    Public sCompName As String = ""
    Public sUserId As String = ""
    ' One character per permission flag: add, edit, delete, print.
    Public sAccess As String = ""
    ' The ADO.NET provider's invariant name and its connection string.
    Public dsnCompType As String = "System.Data.SqlClient"
    Public dsnCompStr As String = ""

    Public sIsErrors As Integer
    ' Date literals in the forms' SQL; sdtqueryiso matches convert(varchar(8),date,112).
    Public sDtQuery As String = "yyyy-MM-dd"
    Public sdtqueryiso As String = "yyyyMMdd"

    Friend Function OpenCommand(ByVal sType As String, ByVal sConn As String, ByVal sQuery As String) As DbCommand
        Dim cn As DbConnection = DbProviderFactories.GetFactory(sType).CreateConnection()
        cn.ConnectionString = sConn
        cn.Open()
        Dim cmd As DbCommand = cn.CreateCommand()
        cmd.CommandText = sQuery
        Return cmd
    End Function

    Public Function getdata(ByVal sType As String, ByVal sConn As String, ByVal sQuery As String) As DataTable
        Using cmd As DbCommand = OpenCommand(sType, sConn, sQuery), cn As DbConnection = cmd.Connection
            Dim dt As New DataTable
            dt.Load(cmd.ExecuteReader())
            Return dt
        End Using
    End Function

    ''' <summary>
    ''' Runs one statement. Returns an empty string on success, else the error's message.
    ''' </summary>
    Public Function exec_sql(ByVal sType As String, ByVal sConn As String, ByVal sQuery As String) As String
        Try
            Using cmd As DbCommand = OpenCommand(sType, sConn, sQuery), cn As DbConnection = cmd.Connection
                cmd.ExecuteNonQuery()
            End Using
            Return ""
        Catch ex As DbException
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' True when a row of sTable meets sCond.
    ''' </summary>
    Public Function check_tranexist(ByVal sType As String, ByVal sConn As String, ByVal sTable As String, ByVal sCond As String) As Boolean
        Using cmd As DbCommand = OpenCommand(sType, sConn, "select count(*) from " & sTable & " where " & sCond), cn As DbConnection = cmd.Connection
            Return CInt(cmd.ExecuteScalar()) > 0
        End Using
    End Function
End Module
