Imports System.Data.SqlClient

''' <summary>Direct SQL on the test catalog, to arrange rows and read back what the jobs wrote.</summary>
Module Db
    ''' <summary>
    ''' Each call opens and disposes its own connection, so nothing rolls back between statements.
    ''' </summary>
    Public Function Run(ByVal sql As String, ByVal ParamArray nameValuePairs() As Object) As Object
        Using conn As New SqlConnection("Data Source=localhost;Initial Catalog=OfficeToolsPro;User ID=sa;Password=sa")
            Using cmd As New SqlCommand(sql, conn)
                ' Arguments come in name, value pairs; an odd trailing name is skipped, and a
                ' Nothing value is sent as DBNull.
                For i As Integer = 0 To nameValuePairs.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(nameValuePairs(i)), If(nameValuePairs(i + 1), DBNull.Value))
                Next
                conn.Open()
                ' After an INSERT followed by SELECT SCOPE_IDENTITY(), this returns the new key.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Function Unique(ByVal prefix As String) As String
        Return prefix & " " & Guid.NewGuid().ToString("N").Substring(0, 10)
    End Function
End Module
