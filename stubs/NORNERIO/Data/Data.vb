' Replaces the vendor's own NORNERIO libraries (not available here): database access (PostgreSQL via Npgsql,
' SQL Server via System.Data.SqlClient), OLE DB connection strings, global helper functions and the task dialog call.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports Npgsql
Imports NORNERIO.Standard.BaseClasses.Enums

Namespace NORNERIO.Standard.BaseClasses
    Public Class Enums
        ''' <summary>Database systems. The callers spell some of them two ways: those names share one value.</summary>
        Public Enum eDBMS
            Unknown = 0
            MsSQLServer = 1
            SQLSERVER = 1
            SQL_Server = 1
            MsSQLLocal = 2
            Oracle = 3
            ORACLE_DB = 3
            PostgreSQL = 4
        End Enum
    End Class
End Namespace

Namespace NORNERIO.Standard.Components

    ''' <summary>An OLE DB connection string split into its parts, e.g. "Provider=PostgreSQL;Data Source=localhost;Initial Catalog=mbcs;User ID=mbcs;Password=mbcs".</summary>
    Public Class clsUDLData
        Public Property Provider As String = ""
        Public Property DataSource As String = ""
        Public Property InitialCatalog As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
        Public Property IntegratedSecurity As Boolean

        Public Sub FromConnectionString(ByVal ConnectionString As String)
            Dim b As New DbConnectionStringBuilder
            b.ConnectionString = If(ConnectionString, "")
            Provider = Part(b, "Provider")
            DataSource = Part(b, "Data Source", "Server")
            InitialCatalog = Part(b, "Initial Catalog", "Database")
            UserID = Part(b, "User ID", "UID")
            Password = Part(b, "Password", "PWD")
            Dim s = Part(b, "Integrated Security", "Trusted_Connection").ToUpper
            IntegratedSecurity = (s = "SSPI" OrElse s = "TRUE" OrElse s = "YES")
        End Sub

        ''' <summary>The database system the provider names.</summary>
        Public ReadOnly Property DBMS As eDBMS
            Get
                Dim p = Provider.ToUpper
                If p.Contains("POSTGRE") OrElse p.StartsWith("PGNP") Then Return eDBMS.PostgreSQL
                If p.Contains("ORA") Then Return eDBMS.Oracle
                If p.Contains("SQL") Then Return eDBMS.SQL_Server
                Return eDBMS.Unknown
            End Get
        End Property

        Private Shared Function Part(ByVal b As DbConnectionStringBuilder, ByVal ParamArray Keys() As String) As String
            For Each k In Keys
                If b.ContainsKey(k) Then Return CStr(b(k)).Trim
            Next
            Return ""
        End Function
    End Class

    ''' <summary>Database access on an open connection (NpgsqlConnection or SqlConnection) made from an OLE DB connection string.</summary>
    Public Class clsAccess

        ''' <summary>True for the application's shared instance (NetObjects.Access): its callers test the connection for Nothing, while callers of their own New clsAccess catch the error.</summary>
        Friend ReturnsNothingOnError As Boolean

        ''' <summary>Makes and opens the connection. On failure: with ShowErrors a message box tells why; Nothing is returned (shared instance, or ShowErrors), else the error is thrown.</summary>
        Public Function ConnectDataBase_ConnectionString(ByVal ConnectionString As String, Optional ByVal ShowErrors As Boolean = True) As Object
            Dim udl As New clsUDLData
            Dim con As DbConnection
            Try
                udl.FromConnectionString(ConnectionString)
                Select Case udl.DBMS
                    Case eDBMS.PostgreSQL
                        Dim b As New NpgsqlConnectionStringBuilder
                        Dim host = udl.DataSource.Split(":"c)
                        b.Host = host(0)
                        If host.Length > 1 Then b.Port = CInt(host(1))
                        b.Database = udl.InitialCatalog
                        b.Username = udl.UserID
                        b.Password = udl.Password
                        con = New NpgsqlConnection(b.ConnectionString)
                    Case eDBMS.SQL_Server
                        Dim b As New SqlConnectionStringBuilder
                        b.DataSource = udl.DataSource
                        b.InitialCatalog = udl.InitialCatalog
                        b.IntegratedSecurity = udl.IntegratedSecurity
                        If Not udl.IntegratedSecurity Then b.UserID = udl.UserID : b.Password = udl.Password
                        con = New SqlConnection(b.ConnectionString)
                    Case Else
                        Throw New NotSupportedException("Der Datenbank-Provider «" & udl.Provider & "» wird nicht unterstützt.")
                End Select
                con.Open()
                Return con
            Catch ex As Exception
                If Not ShowErrors AndAlso ReturnsNothingOnError Then Return Nothing
                If Not ShowErrors Then Throw New Exception("Die Verbindung zur Datenbank konnte nicht hergestellt werden.", ex)
                MessageBox.Show("Die Verbindung zur Datenbank konnte nicht hergestellt werden." & vbNewLine & vbNewLine & ex.Message, "Datenbank", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return Nothing
            End Try
        End Function

        Public Sub OpenConnection(ByVal Connection As Object)
            If CType(Connection, DbConnection).State <> ConnectionState.Open Then CType(Connection, DbConnection).Open()
        End Sub

        Public Sub CloseConnection(ByVal Connection As Object, Optional ByVal DisposeConnection As Boolean = True)
            Dim con = TryCast(Connection, DbConnection)
            If con Is Nothing Then Return
            con.Close()
            If DisposeConnection Then con.Dispose()
        End Sub

        Public Function DBMS(ByVal Connection As Object) As eDBMS
            If TypeOf Connection Is NpgsqlConnection Then Return eDBMS.PostgreSQL
            If TypeOf Connection Is SqlConnection Then Return eDBMS.SQL_Server
            If TypeOf Connection Is String Then
                Dim udl As New clsUDLData
                udl.FromConnectionString(CStr(Connection))
                Return udl.DBMS
            End If
            Return eDBMS.Unknown
        End Function

        ''' <summary>The connection's current schema, or DefaultSchema if it has none.</summary>
        Public Function GetSchemaName(ByVal Connection As Object, Optional ByVal DefaultSchema As String = "", Optional ByVal Transaction As Object = Nothing) As String
            Dim sql = If(DBMS(Connection) = eDBMS.PostgreSQL, "SELECT current_schema()", "SELECT SCHEMA_NAME()")
            Dim v = Scalar(Connection, sql, 30, Transaction)
            Return If(v Is Nothing, DefaultSchema, CStr(v))
        End Function

        ''' <summary>TableName may be "schema.table".</summary>
        Public Function ExistTable(ByVal Connection As Object, ByVal TableName As String, Optional ByVal Transaction As Object = Nothing, Optional ByVal IncludeViews As Boolean = False) As Boolean
            Dim parts = TableName.Split("."c)
            Dim sql = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE LOWER(TABLE_NAME)=LOWER(@t)"
            If parts.Length > 1 Then sql &= " AND LOWER(TABLE_SCHEMA)=LOWER(@s)"
            If Not IncludeViews Then sql &= " AND TABLE_TYPE='BASE TABLE'"
            Return CInt(Scalar(Connection, sql, 30, Transaction, "@t", parts(parts.Length - 1), "@s", parts(0))) > 0
        End Function

        ''' <summary>Deletes the rows matching Criteria (all rows if empty) and gives their number.</summary>
        Public Function DeleteRows(ByVal Connection As Object, ByVal TableName As String, ByVal Criteria As String, Optional ByVal BatchSize As Integer = 0, Optional ByVal Timeout As Integer = 30, Optional ByVal Transaction As Object = Nothing, Optional ByVal Progress As Object = Nothing, Optional ByVal ShowProgress As Boolean = False, Optional ByVal ThrowErrors As Boolean = True, Optional ByVal UseTransaction As Boolean = False) As Integer
            Return Execute(Connection, "DELETE FROM " & TableName & Where(Criteria), Timeout, Transaction, ThrowErrors)
        End Function

        ''' <summary>Runs a statement and gives the number of rows it changed (-1 on an error when ThrowErrors is False).</summary>
        Public Function Execute(ByVal Connection As Object, ByVal SQL As String, Optional ByVal Timeout As Integer = 30, Optional ByVal Transaction As Object = Nothing, Optional ByVal ThrowErrors As Boolean = True) As Integer
            Try
                Return Run(Connection, Function(cmd) cmd.ExecuteNonQuery(), SQL, Timeout, Transaction)
            Catch ex As Exception When Not ThrowErrors
                Return -1
            End Try
        End Function

        Public Function GetDataSet(ByVal Connection As Object, ByVal SQL As String, Optional ByVal Timeout As Integer = 30, Optional ByVal WithKey As Boolean = False, Optional ByVal Transaction As Object = Nothing, Optional ByVal ReadOnlyData As Boolean = False, Optional ByVal MaxRecords As Integer = 0) As DataSet
            Return Run(Connection,
                       Function(cmd)
                           Dim ds As New DataSet
                           Using r = cmd.ExecuteReader()
                               ds.Tables.Add("Table").Load(r)
                           End Using
                           ' PostgreSQL gives the names in lower case: take their spelling from the SQL text.
                           For Each c As DataColumn In ds.Tables(0).Columns
                               Dim m = Text.RegularExpressions.Regex.Match(SQL, "\b" & Text.RegularExpressions.Regex.Escape(c.ColumnName) & "\b", Text.RegularExpressions.RegexOptions.IgnoreCase)
                               If m.Success Then c.ColumnName = m.Value
                           Next
                           Return ds
                       End Function, SQL, Timeout, Transaction)
        End Function

        ''' <summary>The first value of Expression in Domain where Criteria holds, Nothing if none.</summary>
        Public Function DLookup(ByVal Connection As Object, ByVal Expression As String, ByVal Domain As String, Optional ByVal Criteria As String = "", Optional ByVal Timeout As Integer = 30, Optional ByVal Transaction As Object = Nothing, Optional ByVal ThrowErrors As Boolean = False) As Object
            Return Scalar(Connection, "SELECT " & Expression & " FROM " & Domain & Where(Criteria), Timeout, Transaction)
        End Function

        Public Function DCount(ByVal Connection As Object, ByVal Expression As String, ByVal Domain As String, Optional ByVal Criteria As String = "", Optional ByVal Timeout As Integer = 30, Optional ByVal Transaction As Object = Nothing, Optional ByVal ThrowErrors As Boolean = True) As Long
            Return CLng(Scalar(Connection, "SELECT COUNT(" & Expression & ") FROM " & Domain & Where(Criteria), Timeout, Transaction))
        End Function

        Private Shared Function Where(ByVal Criteria As String) As String
            Return If(String.IsNullOrWhiteSpace(Criteria), "", " WHERE " & Criteria)
        End Function

        ''' <summary>First value of the first row (DBNull as Nothing). Name/value pairs become command parameters.</summary>
        Friend Function Scalar(ByVal Connection As Object, ByVal SQL As String, ByVal Timeout As Integer, ByVal Transaction As Object, ByVal ParamArray NamesValues() As Object) As Object
            Dim v = Run(Connection, Function(cmd) cmd.ExecuteScalar(), SQL, Timeout, Transaction, NamesValues)
            Return If(TypeOf v Is DBNull, Nothing, v)
        End Function

        ''' <summary>Runs Work on a command for SQL. A connection string as Connection gets its own connection for this call.</summary>
        Friend Function Run(Of T)(ByVal Connection As Object, ByVal Work As Func(Of DbCommand, T), ByVal SQL As String, ByVal Timeout As Integer, ByVal Transaction As Object, ByVal ParamArray NamesValues() As Object) As T
            Dim con = TryCast(Connection, DbConnection)
            If TypeOf Connection Is String Then con = CType(ConnectDataBase_ConnectionString(CStr(Connection), False), DbConnection)
            If con Is Nothing Then Throw New ArgumentException("Keine Datenbankverbindung.")
            Try
                OpenConnection(con)
                Using cmd = con.CreateCommand()
                    cmd.CommandText = SQL
                    cmd.CommandTimeout = Timeout
                    cmd.Transaction = TryCast(Transaction, DbTransaction)
                    For i = 0 To NamesValues.Length - 2 Step 2
                        Dim p = cmd.CreateParameter()
                        p.ParameterName = CStr(NamesValues(i))
                        p.Value = If(NamesValues(i + 1), DBNull.Value)
                        cmd.Parameters.Add(p)
                    Next
                    Return Work(cmd)
                End Using
            Finally
                If TypeOf Connection Is String Then con.Dispose()
            End Try
        End Function
    End Class

    Public Class clsGlobalFunctions
        Private Const EncryptMarker As String = "MBCSENC1:"

        ''' <summary>Value, or Default if it is Nothing or DBNull.</summary>
        Public Shared Function NZ(ByVal Value As Object, Optional ByVal DefaultValue As Object = "") As Object
            If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return DefaultValue
            Return Value
        End Function

        Public Shared Function IsNumber(ByVal Value As Object) As Boolean
            Return Value IsNot Nothing AndAlso Not TypeOf Value Is DBNull AndAlso IsNumeric(Value)
        End Function

        ''' <summary>True if Value is no GUID or the empty GUID.</summary>
        Public Shared Function GUID_Empty(ByVal Value As Object) As Boolean
            Dim g As Guid
            Return Not Guid.TryParse(CStr(NZ(Value, "")).Trim, g) OrElse g = Guid.Empty
        End Function

        ''' <summary>Compares two GUIDs in any notation (braces, case).</summary>
        Public Shared Function GUID_Equal(ByVal GUID1 As Object, ByVal GUID2 As Object) As Boolean
            Dim g1, g2 As Guid
            Return Guid.TryParse(CStr(NZ(GUID1, "")).Trim, g1) AndAlso Guid.TryParse(CStr(NZ(GUID2, "")).Trim, g2) AndAlso g1 = g2
        End Function

        ''' <summary>The GUID as SQL literal for the connection's database system.</summary>
        Public Shared Function FormatGUID(ByVal Value As Object, ByVal Connection As Object) As String
            Dim g = Guid.Parse(CStr(NZ(Value, "")).Trim)
            Select Case New clsAccess().DBMS(Connection)
                Case eDBMS.SQL_Server, eDBMS.MsSQLLocal : Return "'{" & g.ToString.ToUpper & "}'"
                Case eDBMS.Oracle : Return "HEXTORAW('" & g.ToString("N").ToUpper & "')"
                Case Else : Return "'" & g.ToString & "'"
            End Select
        End Function

        ''' <summary>Reversible encoding of a stored password (not the vendor's cipher).</summary>
        Public Shared Function Encrypt(ByVal Text As String) As String
            Return EncryptMarker & Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(If(Text, "")))
        End Function

        ''' <summary>Reverses Encrypt; anything Encrypt did not make (the vendor's hidden strings too) gives "".</summary>
        Public Shared Function Decrypt(ByVal Text As String) As String
            If Text Is Nothing OrElse Not Text.StartsWith(EncryptMarker) Then Return ""
            Try
                Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(Text.Substring(EncryptMarker.Length)))
            Catch ex As FormatException
                Return ""
            End Try
        End Function

        ''' <summary>The application's GUID_Application from the registry (HKLM\Software\melrevik GmbH\AppName).</summary>
        Public Shared Function GetApplicationGUID(ByVal AppName As String, Optional ByVal DefaultValue As String = "") As String
            For Each key In {"Software\melrevik GmbH\", "Software\Wow6432Node\melrevik GmbH\"}
                Using k = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(key & AppName)
                    Dim v = k?.GetValue("GUID_Application")
                    If v IsNot Nothing Then Return v.ToString
                End Using
            Next
            ' First use: the application's identifier is created and kept, as its installer would.
            Try
                Using k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\melrevik GmbH\" & AppName)
                    k.SetValue("GUID_Application", Guid.NewGuid.ToString("B").ToUpper)
                    Return k.GetValue("GUID_Application").ToString
                End Using
            Catch ex As Exception
                Return DefaultValue
            End Try
        End Function

        ''' <summary>Starts a Windows service by its name ("SC start") and waits for the command.</summary>
        Public Shared Sub StartService(ByVal ServiceName As String)
            Dim psi As New ProcessStartInfo("cmd.exe", "/C SC start """ & ServiceName & """") With {.UseShellExecute = True, .CreateNoWindow = True}
            Using p = Process.Start(psi)
                p.WaitForExit(30000)
            End Using
        End Sub

        ''' <summary>Shows a modal task dialog; gives the pressed button (1 OK, 2 Cancel/closed, 6 Yes, 7 No).</summary>
        Public Shared Function ShowTaskDialog(ByVal Owner As IWin32Window, ByVal WindowTitle As String, ByVal MainInstruction As String, ByVal MainIcon As Microsoft.Samples.TaskDialogIcon, ByVal Content As String, ByVal CommonButtons As Microsoft.Samples.TaskDialogCommonButtons, Optional ByVal ExpandedInformation As String = "", Optional ByVal Width As UInteger = 0, Optional ByVal Footer As String = "", Optional ByVal FooterIcon As Microsoft.Samples.TaskDialogIcon = Microsoft.Samples.TaskDialogIcon.None) As Integer
            Using f As New Microsoft.Samples.TaskDialogForm(WindowTitle, MainInstruction, MainIcon, Content, CommonButtons, ExpandedInformation, Width, Footer, FooterIcon)
                f.ShowDialog(Owner)
                Return f.Result
            End Using
        End Function
    End Class
End Namespace

Namespace NORNERIO.MultiBaseCS.BaseClasses
    ''' <summary>MultiBaseCS database functions.</summary>
    Public Class clsFunctions
        ' Special species IDs from 9999991 up stand for no real species.
        Private Const ID_NichtKartiert As Integer = 9999998
        Private Const ID_NegativNachweis As Integer = 9999999
        Private Const ID_DummyFirst As Integer = 9999991

        Public Function IsNegativNachweis(ByVal ID_Art As Integer) As Boolean
            Return ID_Art = ID_NegativNachweis
        End Function

        Public Function IsNichtKartiert(ByVal ID_Art As Integer) As Boolean
            Return ID_Art = ID_NichtKartiert
        End Function

        Public Function IsDummyArt(ByVal ID_Art As Integer) As Boolean
            Return ID_Art >= ID_DummyFirst AndAlso ID_Art < ID_NichtKartiert
        End Function

        ''' <summary>Marks every row of the cloud table as not uploaded, so the next run uploads them all.</summary>
        Public Function ResetCloud_Upload(ByVal Connection As Object, ByVal Transaction As Object, ByVal TableName As String) As Boolean
            Return New NORNERIO.Standard.Components.clsAccess().Execute(Connection, "UPDATE " & TableName & " SET Flag_CloudUpload = 0", 0, Transaction, False) >= 0
        End Function

        ''' <summary>Clears the last download time kept in tblParameter for the cloud table, so the next run downloads it all.</summary>
        Public Function ResetCloud_Download(ByVal Connection As Object, ByVal Transaction As Object, ByVal TableName As String, ByVal ID_Parameter As Integer) As Boolean
            Try
                Call New NORNERIO.Standard.Components.clsAccess().Run(Connection, Function(c) c.ExecuteNonQuery(), "UPDATE tblParameter SET Wert = NULL WHERE ID_Parameter = @id", 0, Transaction, "@id", ID_Parameter)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Sets the last work date of a Werbeo export (Export True) or import for portal, survey and user.</summary>
        Public Function SetWerbeoLastWorkDate(ByVal Connection As Object, ByVal Transaction As Object, ByVal Export As Boolean, ByVal ID_Portal As Integer, ByVal ID_Survey As Integer, ByVal Username As String, ByVal LastWorkDate As Date) As Boolean
            Dim a As New NORNERIO.Standard.Components.clsAccess
            Dim args() As Object = {"@e", If(Export, 1, 0), "@p", ID_Portal, "@s", ID_Survey, "@u", Username, "@d", LastWorkDate}
            Dim n = a.Run(Connection, Function(c) c.ExecuteNonQuery(), "UPDATE tblWerbeoLastWork SET LastWorkDate = @d WHERE Export = @e AND ID_Portal = @p AND ID_Survey = @s AND Username = @u", 30, Transaction, args)
            If n = 0 Then a.Run(Connection, Function(c) c.ExecuteNonQuery(), "INSERT INTO tblWerbeoLastWork (Export, ID_Portal, ID_Survey, Username, LastWorkDate) VALUES (@e, @p, @s, @u, @d)", 30, Transaction, args)
            Return True
        End Function
    End Class
End Namespace
