Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Xml

Public Class DatabaseUpdate
    Private sqlConn As SqlClient.SqlConnection

    ''' <summary>
    ''' Creates a database update object
    ''' </summary>
    ''' <remarks>
    ''' Tests the database connection
    ''' Throws an Exception on a connection failure.
    ''' </remarks>
    Sub New()
        sqlConn = New SqlConnection(GetSQLConnectionString)
        ' The connection opened by the test stays open for the life of this object, and every
        ' later command uses it.
        If RunConnectionTest() <> "" Then
            Throw New Exception("Unable to connect to database.")
        End If
    End Sub


    ''' <summary>
    ''' Test the connection to the database engine
    ''' </summary>
    ''' <returns>
    ''' Returns an empty string on success. 
    ''' Any error strings are returned if the connection fails.
    ''' </returns>
    Function RunConnectionTest() As String
        ' The status text is closed on both success and failure, so a failed test does not leave
        ' it showing.
        Try
            DisplayStatusText("Testing Database Connection...", "Office Tools Professional")
            sqlConn.Open()
            CloseStatusText()
            Return ""
        Catch ex As Exception
            CloseStatusText()
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Checks the database version against the update version information and returns whether the db needs updating
    ''' </summary>
    ''' <returns>True if the database needs updating, False if not</returns>
    ''' <remarks></remarks>
    Function NeedsUpdates() As Boolean
        'Load update information
        Dim UpdateTable As DataTable
        UpdateTable = GetTableUpdates()

        'Get the database version number
        Dim Version As Double
        Version = CheckDBVersion()

        'Get the latest update number
        Dim NewVersion As Double
        NewVersion = GetUpdateVersion(UpdateTable)
        ' The definitions table is only needed for the version number, so it is released here.
        UpdateTable.Dispose()

        ' Versions are compared as Double, so 1.10 and 1.1 count as the same version.
        If Version < NewVersion Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Runs the database updates, adding any tables, updating fields and running update queries
    ''' </summary>
    ''' <remarks></remarks>
    Sub RunUpdates()

        'Load update information
        Dim UpdateTable As DataTable
        UpdateTable = GetTableUpdates()

        'Get the database version number
        Dim Version As Double
        Version = CheckDBVersion()

        'Get the latest update number
        Dim NewVersion As Double
        NewVersion = GetUpdateVersion(UpdateTable)

        'Check current version against update version
        If Version < NewVersion Then
            Dim LogText As String
            LogText = String.Format("Database Update begin at {0}", Date.Now) & vbNewLine
            LogText += String.Format("Updating database from {0} to {1}", Version, NewVersion) & vbNewLine
            WriteToUpdateLog(LogText)

            'Update the database
            UpdateDatabaseToCurrent(Version, NewVersion, UpdateTable)
        End If
        UpdateTable.Dispose()

        'Make SURE the progess bar is disabled
        CloseStatusText()
        MsgBox("The update process has been completed. " & vbNewLine & vbNewLine & _
               "Please restart Office Tools professional to continue.", MsgBoxStyle.Information, "Update Complete.")

    End Sub

    ''' <summary>
    ''' Runs a query to get the current DB version
    ''' </summary>
    ''' <returns>The database version number as a double</returns>
    ''' <remarks></remarks>
    Function CheckDBVersion() As Double
        ' Each run inserts a new version row, so the highest fldVersion is the current one.
        Dim sqlComm As New SqlCommand("SELECT TOP 1 fldVersion FROM tblDBVersion ORDER BY fldVersion DESC", sqlConn)
        Dim result As Double
        ' When tblDBVersion has no rows, ExecuteScalar returns Nothing, which converts to 0. Every
        ' definition with a version above 0 then applies.
        result = sqlComm.ExecuteScalar
        Return result
    End Function

    ''' <summary>
    ''' Loads a table containing all the tables we expect to be in the database
    ''' </summary>
    ''' <returns>A table containing the table information</returns>
    ''' <remarks></remarks>
    Function GetTables() As DataTable
        Dim result As New DataSet
        Dim reader As New StringReader(My.Resources.Tables)
        result.ReadXml(reader, XmlReadMode.Auto)
        ' Only the first table in the resource is used.
        If result.Tables.Count > 0 Then Return result.Tables(0)
        Return Nothing
    End Function

    ''' <summary>
    ''' Loads the table containing the version update information from the resource file
    ''' </summary>
    ''' <returns>A table containing all the database version updates</returns>
    ''' <remarks></remarks>
    Function GetTableUpdates() As DataTable
        Dim result As New DataSet
        Dim reader As New StringReader(My.Resources.dbVersion)
        Try
            ' A parse error is shown rather than thrown. The data set may then hold no table, and
            ' Nothing is returned.
            result.ReadXml(reader, XmlReadMode.Auto)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        If result.Tables.Count > 0 Then Return result.Tables(0)
        Return Nothing
    End Function

    Private Function GetVersionTable() As DataTable
        Dim sqlCom As New SqlCommand("SELECT * FROM tblDBVersion FOR XML AUTO, ROOT", sqlConn)

        Dim reader As XmlReader = sqlCom.ExecuteXmlReader()
        Dim result As New Data.DataSet
        result.ReadXml(reader)

        Dim resultTable As DataTable
        If result.Tables.Count > 0 Then resultTable = result.Tables(0)
        reader.Close()
        Return resultTable
    End Function

    ''' <summary>
    ''' Finds and returns the version number of the last row in the update table
    ''' </summary>
    ''' <returns>The maximum version number</returns>
    ''' <remarks></remarks>
    Function GetUpdateVersion(ByVal UpdateTable As DataTable) As Double
        Dim result As Double = 0.0
        If UpdateTable.Rows.Count > 0 Then
            ' The last row is taken, not the largest value, so the update definitions must be
            ' listed in ascending version order. For example, rows 1.0, 1.1 and 1.2 give 1.2.
            Dim resultRow As DataRow = UpdateTable.Rows(UpdateTable.Rows.Count - 1)
            result = resultRow("Version")
        End If
        Return result
    End Function

    ''' <summary>
    ''' These numbers are the TypeID codes read from the update definitions, so they must keep their
    ''' values.
    ''' </summary>
    Enum FieldTypes
        fType_Bool = 1
        fType_Integer = 3
        fType_Long = 4
        fType_Currency = 5
        fType_Single = 6
        fType_Double = 7
        fType_DateTime = 8
        fType_Text = 10
        fType_Binary = 11
        fType_Memo = 12
        fType_GUID = 15
        fType_AutoNumber = 16
    End Enum

    Sub UpdateDatabaseToCurrent(ByVal CurrentVersion As Double, ByVal NewVersion As Double, ByVal UpdateTable As DataTable)

        'Get the table
        Dim UpdatesList As DataTable
        UpdatesList = GetTables()

        'Get a list of the updates we need to perform
        Dim UpdateRows = From rows In UpdateTable Where rows("Version") > CurrentVersion

        'Loop through the tables, adding any tables needed
        Dim addedTables As Integer = AddTables(CurrentVersion, UpdateTable)

        'Loop through the fields, adding any new fields and changing any fields where necessary
        Dim addedFields As Integer = AddFields(CurrentVersion, UpdateTable)

        'Add the values to the database
        Dim addedValues As Integer = AddValues(CurrentVersion, UpdateTable)

        'Make the new indexes
        Dim addedIndexes As Integer = AddIndexes(CurrentVersion, UpdateTable)

        'Run the update queries
        Dim addedQueries As Integer = RunUpdateQueries(CurrentVersion, UpdateTable)

        'Update the version number
        UpdateVersionNumber(CurrentVersion, NewVersion, addedTables, addedFields, addedValues, addedQueries, addedIndexes)

    End Sub

    ''' <summary>
    ''' Writes a string into a log file
    ''' </summary>
    ''' <param name="str">The string to write</param>
    ''' <remarks></remarks>
    Private Sub WriteToUpdateLog(ByVal str As String)
        ' This relative path resolves against the current working directory.
        Dim updateLog As New FileInfo("Database Update.log")
        Dim updateLogStream As FileStream = updateLog.Open(FileMode.OpenOrCreate)
        ' Characters outside ASCII are written as "?".
        Dim output As Byte() = ASCIIEncoding.ASCII.GetBytes(str & vbNewLine)
        ' Seeking to the end makes each write append to the log rather than overwrite it.
        updateLogStream.Seek(0, SeekOrigin.End)
        updateLogStream.Write(output, 0, output.Length)
        updateLogStream.Flush()
        updateLogStream.Close()
    End Sub

    Private Function AddTables(ByVal Version As Double, ByVal Updates As DataTable) As Integer
        Dim resultCount As Integer = 0
        ' Sorting by UpdateID applies new tables in definition order. A table that already exists
        ' makes CREATE TABLE fail, which is logged and not counted.
        Dim TableUpdates = From rows In Updates Where rows("Version") > Version And rows("IsNewTable") <> 0 Order By rows("UpdateID")
        Dim resultRow As DataRow
        For Each resultRow In TableUpdates
            Try
                DisplayStatusText("Adding Table " & resultRow("Table"), "Office Tools Professional")
                CreateTableWithPrimaryKey(resultRow("Table"), resultRow("Field"))
                resultCount += 1
            Catch ex As Exception
                WriteToUpdateLog("Error in AddTables :" & ex.Message)
            End Try
        Next
        Return resultCount
    End Function

    Private Sub CreateTableWithPrimaryKey(ByVal TableName As String, ByVal FieldName As String)
        ' Each new table gets an identity key. For example, Table tblX and Field ID give "CREATE
        ' TABLE tblX (ID INT IDENTITY(1,1) NOT NULL, CONSTRAINT tblX_PrimaryKey PRIMARY KEY
        ' (ID))".
        Dim sqlStr As String = String.Format("CREATE TABLE {0} ({1} INT IDENTITY(1,1) NOT NULL, CONSTRAINT {0}_PrimaryKey PRIMARY KEY ({1}))", TableName, FieldName)
        WriteToUpdateLog(String.Format("Running Command : '{0}'", sqlStr))
        Dim sqlComm As New SqlCommand(sqlStr, sqlConn)
        sqlComm.ExecuteNonQuery()
        sqlComm.Dispose()
    End Sub

    Private Function AddFields(ByVal Version As Double, ByVal Updates As DataTable) As Integer
        Dim resultCount As Integer = 0
        Dim FieldUpdates = From rows In Updates Where rows("Version") > Version And rows("IsNewField") <> 0 Order By rows("UpdateID")
        Dim resultRow As DataRow
        For Each resultRow In FieldUpdates
            Try
                DisplayStatusText("Adding Field " & resultRow("Field"), "Office Tools Professional")

                'The the SQL command to add a field and fill in all the field type information
                Dim TypeID As Integer = resultRow("TypeID")
                Dim fieldType As String = ""
                Dim sqlStr As String = "ALTER TABLE {0} ADD {1}"
                'Get the field information and make a sql ALTER TABLE string
                If TypeID = FieldTypes.fType_Text Then
                    ' Only text fields take a size. For example, Field fldName with TypeID 10 and
                    ' Size 50 gives "fldName NVARCHAR(50)", while Size 0 gives plain "NVARCHAR".
                    fieldType = String.Format("{0} {1}", resultRow("Field"), GetTypeString(resultRow("TypeID"), resultRow("Size")))
                Else
                    fieldType = String.Format("{0} {1}", resultRow("Field"), GetTypeString(resultRow("TypeID")))
                End If
                sqlStr = String.Format(sqlStr, resultRow("Table"), fieldType)

                'Add the new field
                Dim ChangeField As Boolean = False
                Dim sqlComm As New SqlCommand(sqlStr, sqlConn)
                Try
                    sqlComm.ExecuteNonQuery()
                    WriteToUpdateLog(String.Format("Adding Field '{0}' in table '{1}' to {2}", resultRow("Field"), resultRow("Table"), fieldType))
                    resultCount += 1
                Catch ex As Exception
                    ChangeField = True
                End Try

                Try
                    If ChangeField Then
                        'Well - try to change it instead
                        WriteToUpdateLog(String.Format("Changing Field '{0}' in table '{1}' to {2}", resultRow("Field"), resultRow("Table"), fieldType))
                        sqlStr = String.Format("ALTER TABLE {0} ALTER COLUMN {1}", resultRow("Table"), fieldType)
                        sqlComm = New SqlCommand(sqlStr, sqlConn)
                        sqlComm.ExecuteNonQuery()
                        resultCount += 1
                    End If
                Catch ex As Exception
                    WriteToUpdateLog(String.Format("AddFields: {0}", ex.Message))
                End Try
            Catch ex As Exception
                WriteToUpdateLog("Error in AddFields :" & ex.Message)
            End Try

        Next
        Return resultCount
    End Function

    ''' <summary>
    ''' An unknown TypeID returns "", which leaves the ALTER statement without a type. The server
    ''' then rejects it and the error is logged.
    ''' </summary>
    Private Function GetTypeString(ByVal TypeID As Integer, Optional ByVal fieldSize As Integer = 0) As String
        Dim result As String = ""
        Select Case TypeID
            Case FieldTypes.fType_Text
                result = "NVARCHAR"
                If fieldSize > 0 Then result += String.Format("({0})", fieldSize)
            Case FieldTypes.fType_Memo
                result = "NVARCHAR(MAX)"
            Case 2
                result = "TINYINT"
            Case FieldTypes.fType_Integer
                result = "SMALLINT"
            Case FieldTypes.fType_Long
                result = "INT"
            Case FieldTypes.fType_Single
                result = "REAL"
            Case FieldTypes.fType_Double
                result = "FLOAT"
            Case FieldTypes.fType_GUID
                result = "UNIQUEIDENTIFIER"
            Case FieldTypes.fType_DateTime
                result = "DATETIME"
            Case FieldTypes.fType_Currency
                result = "MONEY"
            Case FieldTypes.fType_Bool
                result = "BIT"
            Case FieldTypes.fType_Binary
                result = "VARBINARY(MAX)"
            Case FieldTypes.fType_AutoNumber
                result = "INT IDENTITY(1,1)"
        End Select
        Return result
    End Function

    Private Function AddValues(ByVal Version As Double, ByVal Updates As DataTable) As Integer
        'Add values into the tables
        Dim resultCount As Integer = 0
        Dim ValueUpdates = From rows In Updates Where rows("Version") > Version And rows("IsNewValue") <> 0 Order By rows("UpdateID")

        Dim resultRow As DataRow
        For Each resultRow In ValueUpdates
            Try
                DisplayStatusText("Adding Value " & resultRow("Field") & " : " & resultRow("NewFieldValue"), "Office Tools Professional")
                'Check for and skip a duplicate value
                If ValueExists(resultRow("Table"), resultRow("Field"), resultRow("NewFieldValue")) = False Then
                    'Adding a value into the table
                    WriteToUpdateLog(String.Format("Adding Value : [{0}].[{1}] = {2}", resultRow("Table"), resultRow("Field"), resultRow("NewFieldValue")))
                    Dim sqlStr As String = ""
                    ' NewFieldValue goes into the statement exactly as written, so the definition
                    ' must hold it as a SQL literal.
                    sqlStr = String.Format("INSERT INTO {0} ({1}) VALUES ({2})", resultRow("Table"), resultRow("Field"), resultRow("NewFieldValue"))

                    'Run the update query
                    Dim sqlComm As New SqlCommand(sqlStr, sqlConn)
                    Try
                        sqlComm.ExecuteScalar()
                        resultCount += 1
                    Catch ex As Exception
                        WriteToUpdateLog("Error in AddValues : " & ex.Message)
                    End Try
                Else
                    WriteToUpdateLog(String.Format("Skipping Value : [{0}].[{1}] = {2}", resultRow("Table"), resultRow("Field"), resultRow("NewFieldValue")))
                End If
            Catch ex As Exception
                WriteToUpdateLog("Error in AddValues : " & ex.Message & vbNewLine & "Stack Trace : " & ex.StackTrace)
                MsgBox(ex.Message)
            End Try
        Next
        Return resultCount
    End Function

    Private Function IsTextField(ByVal Table As String, ByVal Field As String) As Boolean
        'Function to check if the field is a text field
        Dim sqlstring As String = String.Format("SELECT {0} FROM {1}", Field, Table)
        Dim sqlComm As New SqlCommand(sqlstring, sqlConn)
        Dim reader As SqlDataReader = sqlComm.ExecuteReader
        Dim result As Boolean = False

        'See if the value exists in the table
        Dim schemaTable As DataTable
        schemaTable = reader.GetSchemaTable
        For Each rw As DataRow In schemaTable.Rows
            If rw("ColumnName") = Field Then
                ' String and Char columns get a quoted comparison in ValueExists, and all other
                ' types are compared unquoted.
                If rw("DataType").ToString = "System.String" Or rw("DataType").ToString = "System.Char" Then
                    'This is a text field
                    result = True
                    Exit For
                Else
                    'Not a text field
                    Exit For
                End If
            End If
        Next
        ' The reader must be closed before the next command runs on this same shared connection.
        reader.Close()
        Return result
    End Function

    Private Function FieldIsNull(ByVal Table As String, ByVal Field As String, ByVal Where As String) As Boolean
        Dim sqlStr As String = String.Format("SELECT IsNull({0},':-)') FROM {1} WHERE {2}", Field, Table, Where)
        Dim sqlComm As New SqlCommand(sqlStr, sqlConn)
        Dim result As Object
        result = sqlComm.ExecuteScalar()
        If result = ":-)" Then Return True
        Return False
    End Function

    Private Function ValueExists(ByVal Table As String, ByVal Field As String, ByVal Value As Object) As Boolean
        Dim sqlstring As String = ""
        If IsTextField(Table, Field) Then
            sqlstring = String.Format("SELECT {0} FROM {1} WHERE {0} = '{2}'", Field, Table, Value)
        Else
            sqlstring = String.Format("SELECT {0} FROM {1} WHERE {0} = {2}", Field, Table, Value)
        End If
        Dim sqlComm As New SqlCommand(sqlstring, sqlConn)
        Dim reader As SqlDataReader = sqlComm.ExecuteReader
        'See if the value exists in the table
        Dim result As Boolean = reader.HasRows
        ' The reader is closed before returning, because the caller goes on to run its INSERT on
        ' the same connection.
        reader.Close()
        If result Then Return True
        Return False
    End Function

    Private Function RunUpdateQueries(ByVal Version As Double, ByVal Updates As DataTable) As Integer
        Dim resultCount As Integer = 0
        Dim Queries = From rows In Updates Where rows("Version") > Version And rows("IsUpdateQuery") <> 0
        For Each resultRow As DataRow In Queries
            DisplayStatusText("Running Query : " & resultRow("Table") & "." & resultRow("Field") & " : " & resultRow("UpdateValue"), "Office Tools Professional")
            'Run the update query
            Dim UpdateValue As String = resultRow("UpdateValue")
            Dim sqlStr As String = String.Format("UPDATE {0} SET {1} = {2}", resultRow("Table"), resultRow("Field"), resultRow("UpdateValue"))
            Dim UpdateFilter As String = resultRow("UpdateFilter")

            ' Query rows are not sorted, so they run in the order they appear in the definitions.
            If resultRow("UpdateFilter") <> "" Then
                'Add the update filter if it exists
                sqlStr += String.Format(" WHERE {0}", UpdateFilter.Replace("!=", "<>"))
            End If
            WriteToUpdateLog(String.Format("Running Update Query : '{0}'", sqlStr))

            Dim sqlComm As New SqlCommand(sqlStr, sqlConn)
            Try
                sqlComm.ExecuteNonQuery()
                resultCount += 1
            Catch ex As Exception
                WriteToUpdateLog(String.Format("Error in RunQuery : {0}", ex.Message))
            End Try

        Next
        Return resultCount
    End Function

    Private Function AddIndexes(ByVal Version As Double, ByVal Updates As DataTable) As Integer
        Dim resultCount As Integer = 0
        ' Index rows are not sorted either, and each index is named after its field.
        Dim Indexes = From rows In Updates Where rows("Version") > Version And rows("IsIndex") <> 0

        Dim resultRow As DataRow
        For Each resultRow In Indexes
            DisplayStatusText("Adding Index " & resultRow("Table") & "." & resultRow("Field"), "Office Tools Professional")
            'Add the Index
            Dim sqlStr As String = ""
            If resultRow("IsPrimaryKey") <> 0 Then
                sqlStr = "CREATE UNIQUE INDEX {0} ON {1} ({0})"
            Else
                sqlStr = "CREATE INDEX {0} ON {1} ({0})"
            End If

            ' For example, Field fldCode, Table tblItems and IsPrimaryKey set give "CREATE UNIQUE
            ' INDEX fldCode ON tblItems (fldCode)".
            sqlStr = String.Format(sqlStr, resultRow("Field"), resultRow("Table"))
            Dim sqlcomm As New SqlCommand(sqlStr, sqlConn)
            WriteToUpdateLog(String.Format("Adding Index : {0} on {1}", resultRow("Field"), resultRow("Table")))
            Try
                sqlcomm.ExecuteNonQuery()
                resultCount += 1
            Catch ex As Exception
                WriteToUpdateLog("Error in AddIndex : " & ex.Message)
            End Try

        Next
        Return resultCount
    End Function

    ''' <summary>
    ''' A failed insert here is only logged. The stored version then stays old, and the next run
    ''' repeats every step, with tables that already exist failing and being logged.
    ''' </summary>
    Private Sub UpdateVersionNumber(ByVal OldVer As Double, ByVal NewVer As Double, ByVal Tables As Integer, ByVal Fields As Integer, ByVal Values As Integer, ByVal Queries As Integer, ByVal Indexes As Integer)
        'Update version info
        DisplayStatusText("Updating Version Number " & OldVer & " -> " & NewVer, "Office Tools Professional")
        WriteToUpdateLog("Old Version : " & OldVer)
        ' Columns and values pair by position, so fldNumFldsAdded takes @Fields and
        ' fldNumTblsAdded takes @Tables. The parameters below bind by name, so their order does
        ' not matter.
        Dim sqlCol As String = "fldVersion, fldNumFldsAdded, fldNumTblsAdded, fldNumValsAdded, fldNumQuerAdded, fldNumKeysAdded, fldDate"
        Dim sqlVal As String = "@Version, @Fields, @Tables, "
        sqlVal += "@Values, @Queries, @Indexes, "
        sqlVal += "@Date"
        Dim sqlStr As String = String.Format("INSERT INTO tblDBVersion ({0}) VALUES ({1})", sqlCol, sqlVal)
        Dim sqlComm As New SqlCommand(sqlStr, sqlConn)
        sqlComm.Parameters.AddWithValue("@Version", NewVer)
        sqlComm.Parameters.AddWithValue("@Fields", Fields)
        sqlComm.Parameters.AddWithValue("@Tables", Tables)
        sqlComm.Parameters.AddWithValue("@Values", Values)
        sqlComm.Parameters.AddWithValue("@Queries", Queries)
        sqlComm.Parameters.AddWithValue("@Indexes", Indexes)
        sqlComm.Parameters.AddWithValue("@Date", Date.Now)
        Try
            sqlComm.ExecuteNonQuery()
            WriteToUpdateLog("New Version : " & NewVer)
        Catch ex As Exception
            WriteToUpdateLog("Error in UpdateVersionNumber : " & ex.Message)
        End Try
    End Sub

End Class
