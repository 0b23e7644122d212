' Runs SQL against one of two shared connections, connVVE or connBoekjaar, with three operations
' for each: fill a DataTable, execute a change and return the rows affected, or return a single
' value. Every method builds a command on its connection, binds any supplied values by position,
' then executes it. The methods in each pair differ only in the connection they use.
Imports System.Data.SqlServerCe

Public Class Class_Sql

    ''' <summary>
    ''' Copied once when the instance is created, so later changes to FormMain.boekjaar do not reach
    ''' this field.
    ''' </summary>
    Public boekjaar As String = FormMain.boekjaar

    Public Function GetTableVVE(ByRef sqlcmdtext As String, Optional ByRef command_values() As Object = Nothing) As DataTable

        Dim my_tbl As New DataTable
        Dim my_cmd As New SqlCeCommand(sqlcmdtext, connVVE)

        ' With no values the SQL runs as given. Otherwise each value is bound under its array
        ' index as text, so command_values(0) gets the name "0" and command_values(2) gets "2".
        If Not IsNothing(command_values) Then
            For ii = 0 To command_values.Length - 1
                my_cmd.Parameters.AddWithValue(ii.ToString, command_values(ii))
            Next
        End If

        Dim dAdapter As New SqlCeDataAdapter(my_cmd)
        ' Fill opens a closed connection itself and closes it again afterwards.
        dAdapter.Fill(my_tbl)

        Return my_tbl

    End Function


    Public Function GetTableBoekjaar(ByRef sqlcmdtext As String, Optional ByRef command_values() As Object = Nothing) As DataTable

        Dim my_tbl As New DataTable
        ' Same as GetTableVVE but against connBoekjaar.
        Dim my_cmd As New SqlCeCommand(sqlcmdtext, connBoekjaar)

        If Not IsNothing(command_values) Then
            For ii = 0 To command_values.Length - 1
                my_cmd.Parameters.AddWithValue(ii.ToString, command_values(ii))
            Next
        End If

        Dim dAdapter As New SqlCeDataAdapter(my_cmd)
        dAdapter.Fill(my_tbl)

        Return my_tbl

    End Function


    Public Function UpdateTableVVE(ByRef sqlcmdtext As String, Optional ByRef command_values() As Object = Nothing) As Integer

        Dim num_rows_changed As Integer

        Dim my_cmd As New SqlCeCommand(sqlcmdtext, connVVE)

        If Not IsNothing(command_values) Then
            For ii = 0 To command_values.Length - 1
                my_cmd.Parameters.AddWithValue(ii.ToString, command_values(ii))
            Next
        End If

        ' Unlike Fill, ExecuteNonQuery needs the connection already open. The result counts rows
        ' changed by an update, insert or delete, and is -1 for other statements.
        num_rows_changed = my_cmd.ExecuteNonQuery()

        Return num_rows_changed

    End Function


    Public Function UpdateTableBoekjaar(ByRef sqlcmdtext As String, Optional ByRef command_values() As Object = Nothing) As Integer

        Dim num_rows_changed As Integer

        Dim my_cmd As New SqlCeCommand(sqlcmdtext, connBoekjaar)

        If Not IsNothing(command_values) Then
            For ii = 0 To command_values.Length - 1
                my_cmd.Parameters.AddWithValue(ii.ToString, command_values(ii))
            Next
        End If

        num_rows_changed = my_cmd.ExecuteNonQuery()

        Return num_rows_changed

    End Function


    Public Function GetSingleValueVVE(ByRef sqlcmdtext As String, Optional ByRef command_values() As Object = Nothing) As Object

        Dim my_cmd As New SqlCeCommand(sqlcmdtext, connVVE)

        If Not IsNothing(command_values) Then
            For ii = 0 To command_values.Length - 1
                my_cmd.Parameters.AddWithValue(ii.ToString, command_values(ii))
            Next
        End If

        ' Gives the first column of the first row, Nothing when there are no rows, and DBNull when
        ' that cell is null.
        Return my_cmd.ExecuteScalar()

    End Function


    Public Function GetSingleValueBoekjaar(ByRef sqlcmdtext As String, Optional ByRef command_values() As Object = Nothing) As Object

        Dim my_cmd As New SqlCeCommand(sqlcmdtext, connBoekjaar)

        If Not IsNothing(command_values) Then
            For ii = 0 To command_values.Length - 1
                my_cmd.Parameters.AddWithValue(ii.ToString, command_values(ii))
            Next
        End If

        Return my_cmd.ExecuteScalar()

    End Function

End Class
