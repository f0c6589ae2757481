Imports System.Data.SqlClient

Namespace Global.qlib

    ''' <summary>
    ''' Runs the program's SQL text on a connection string through System.Data.SqlClient.
    ''' </summary>
    Public Class QClass

        Public Function CreateCommand(ByVal _strSQL As String, ByVal _strConnectionString As String) As Integer
            Using Conn As New SqlConnection(_strConnectionString)
                Using Cmd As New SqlCommand(_strSQL, Conn)
                    Conn.Open()
                    Return Cmd.ExecuteNonQuery()
                End Using
            End Using
        End Function

        ''' <summary>
        ''' The rows as a DataTable, for a grid's DataSource.
        ''' </summary>
        Public Function getDataGridRows(ByVal _strSQL As String, ByVal _strConnectionString As String) As DataTable
            Dim dtRows As New DataTable
            Using Adapter As New SqlDataAdapter(_strSQL, _strConnectionString)
                Adapter.Fill(dtRows)
            End Using
            Return dtRows
        End Function

        ''' <summary>
        ''' The first column of the first row; Nothing when there is no row.
        ''' </summary>
        Public Function GetScalar(ByVal _strSQL As String, ByVal _strConnectionString As String) As Object
            Using Conn As New SqlConnection(_strConnectionString)
                Using Cmd As New SqlCommand(_strSQL, Conn)
                    Conn.Open()
                    Return Cmd.ExecuteScalar()
                End Using
            End Using
        End Function
    End Class

    Public Class FDB
        ''' <summary>
        ''' The time from _dteDate to now in the units whose flag is 1, largest first, for example
        ''' "3 days 4 hours" for the flags 0,0,1,1,0,0. A year counts 365 days and a month 30.
        ''' </summary>
        Public Shared Function CalculateAge(ByVal _dteDate As Date, ByVal _intYears As Integer, ByVal _intMonths As Integer, ByVal _intDays As Integer, ByVal _intHours As Integer, ByVal _intMinutes As Integer, ByVal _intSeconds As Integer) As String
            Dim dblRemaining As Double = (Now - _dteDate).TotalSeconds
            Dim intFlags() As Integer = {_intYears, _intMonths, _intDays, _intHours, _intMinutes, _intSeconds}
            Dim strNames() As String = {"years", "months", "days", "hours", "minutes", "seconds"}
            Dim dblSizes() As Double = {31536000, 2592000, 86400, 3600, 60, 1}
            Dim strResult As String = ""
            For intLoop As Integer = 0 To 5
                If intFlags(intLoop) = 1 Then
                    Dim lngCount As Long = CLng(Math.Floor(dblRemaining / dblSizes(intLoop)))
                    dblRemaining -= lngCount * dblSizes(intLoop)
                    strResult &= lngCount.ToString & " " & strNames(intLoop) & " "
                End If
            Next
            Return strResult.Trim
        End Function
    End Class

End Namespace
