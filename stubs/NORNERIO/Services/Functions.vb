' Replaces the vendor's own NORNERIO libraries (not available here): MultiBaseCS database functions for the cloud and Werbeo resets and the special species IDs.
Namespace NORNERIO.MultiBaseCS.BaseClasses

    ''' <summary>
    ''' The SQL runs on the given connection through clsAccess.Execute. Tables and columns used:
    ''' &lt;table&gt;.Cloud_Upload, tblParameter(ID_Parameter, Wert),
    ''' tblWerbeoLastWork(Flag_Export, ID_Portal, ID_Survey, Username, LastWorkDate).
    ''' </summary>
    Public Class clsFunctions
        ' Special species IDs (tblArten keeps its real species below 9999991).
        Private Const ID_NegativNachweis As Integer = 9999999
        Private Const ID_NichtKartiert As Integer = 9999998
        Private Const ID_DummyStart As Integer = 9999991

        ''' <summary>Clears the upload mark of every row, so the next run uploads the table again.</summary>
        Public Function ResetCloud_Upload(ByVal oConnection As Object, ByVal oTransaction As Object, ByVal TableName As String) As Boolean
            Return Execute(oConnection, oTransaction, "UPDATE " & TableName & " SET Cloud_Upload = NULL")
        End Function

        ''' <summary>Clears the table's last download date, so the next run downloads it again.</summary>
        Public Function ResetCloud_Download(ByVal oConnection As Object, ByVal oTransaction As Object, ByVal TableName As String, ByVal ID_Parameter As Integer) As Boolean
            Return Execute(oConnection, oTransaction, "UPDATE tblParameter SET Wert = NULL WHERE ID_Parameter = " & ID_Parameter)
        End Function

        ''' <summary>Stores the last work date of a Werbeo export or import for portal, survey and user.</summary>
        Public Function SetWerbeoLastWorkDate(ByVal oConnection As Object, ByVal oTransaction As Object, ByVal IsExport As Boolean, ByVal ID_Portal As Integer, ByVal ID_Survey As Integer, ByVal Username As String, ByVal LastWorkDate As DateTime) As Boolean
            Dim sWhere As String = " WHERE Flag_Export = " & If(IsExport, 1, 0) & " AND ID_Portal = " & ID_Portal & " AND ID_Survey = " & ID_Survey & " AND Username = '" & Username.Replace("'", "''") & "'"
            Return Execute(oConnection, oTransaction, "DELETE FROM tblWerbeoLastWork" & sWhere) AndAlso
                Execute(oConnection, oTransaction, "INSERT INTO tblWerbeoLastWork (Flag_Export, ID_Portal, ID_Survey, Username, LastWorkDate) VALUES (" & If(IsExport, 1, 0) & ", " & ID_Portal & ", " & ID_Survey & ", '" & Username.Replace("'", "''") & "', '" & LastWorkDate.ToString("yyyy-MM-dd HH:mm:ss") & "')")
        End Function

        Public Function IsNegativNachweis(ByVal ID_Art As Integer) As Boolean
            Return ID_Art = ID_NegativNachweis
        End Function

        Public Function IsNichtKartiert(ByVal ID_Art As Integer) As Boolean
            Return ID_Art = ID_NichtKartiert
        End Function

        Public Function IsDummyArt(ByVal ID_Art As Integer) As Boolean
            Return ID_Art >= ID_DummyStart AndAlso ID_Art < ID_NichtKartiert
        End Function

        Private Function Execute(ByVal oConnection As Object, ByVal oTransaction As Object, ByVal SQL As String) As Boolean
            ' Late-bound, called as the program calls clsAccess.Execute.
            Dim oAccess As Object = New NORNERIO.Standard.Components.clsAccess
            Try
                Dim Ret As Object = oAccess.Execute(oConnection, SQL, 0, oTransaction, True)
                Return Not TypeOf Ret Is Boolean OrElse CBool(Ret)
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

End Namespace
