Imports MyDBTools

Namespace DB.BraveVex.DAT
    ''' <summary>
    ''' Builds the SELECT text in the order shown in the comment above; strJoin lands between the
    ''' table and WHERE.
    ''' </summary>
    Public Class BRAVEVEX
        '--SELECT strSelect FROM [BRAVEVEX] strJoin WHERE 1=1 strCond [ORDER BY strOrder]
        Public Shared Function GetSelectDT(Optional ByVal strSelect As String = "*", Optional ByVal strJoin As String = "", Optional ByVal strCond As String = "", Optional ByVal strOrder As String = "", Optional ByVal parameters As DBBaseTool.ParameterCollection = Nothing) As DataTable
            ' WHERE 1=1 lets strCond be empty or a run of clauses that each start with AND, e.g. "
            ' AND x=@x".
            Dim strSql As String = "SELECT " & strSelect & " FROM [BRAVEVEX] " & strJoin & " WHERE 1=1 " & strCond
            If strOrder <> "" Then strSql &= " ORDER BY " & strOrder
            ' Named parameters in strCond are filled from parameters; Nothing means none.
            Return DBBaseTool.GetDataTable(strSql, parameters)
        End Function
    End Class
End Namespace
