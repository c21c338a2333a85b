Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' Runs SQL against the hospital database that the connection string "CAS" names.
    ''' </summary>
    Friend Module Database

        ''' <summary>
        ''' Nothing becomes DBNull.Value, so an unset property is written as SQL NULL instead of
        ''' leaving the parameter without a value; a DateTime is boxed and so is never Nothing.
        ''' </summary>
        Friend Function Param(ByVal name As String, ByVal value As Object) As NpgsqlParameter
            Return New NpgsqlParameter(name, If(value, DBNull.Value))
        End Function

        ''' <summary>
        ''' Opens its own connection for every call and loads the whole result into a DataTable
        ''' before the reader, command and connection are disposed, so the returned table stays
        ''' readable after the connection has closed.
        ''' </summary>
        Friend Function Query(ByVal sql As String, ParamArray parameters() As NpgsqlParameter) As DataTable
            Using connection As NpgsqlConnection = Open(), command As New NpgsqlCommand(sql, connection)
                command.Parameters.AddRange(parameters)
                Dim table As New DataTable
                Using reader As NpgsqlDataReader = command.ExecuteReader()
                    table.Load(reader)
                End Using
                Return table
            End Using
        End Function

        ''' <summary>
        ''' Returns the number of rows that changed; SaveBedShiftRequest reads a zero as a request
        ''' that does not exist.
        ''' </summary>
        Friend Function Execute(ByVal sql As String, ParamArray parameters() As NpgsqlParameter) As Integer
            Using connection As NpgsqlConnection = Open(), command As New NpgsqlCommand(sql, connection)
                command.Parameters.AddRange(parameters)
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Private Function Open() As NpgsqlConnection
            ' The connection string is read again on each call and the connection comes back
            ' already open; Query and Execute own it and close it through their Using blocks.
            Dim connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            connection.Open()
            Return connection
        End Function
    End Module
End Namespace
