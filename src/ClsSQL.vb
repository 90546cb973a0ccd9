Namespace ClsSQLForWeb
    ''' <summary>The SQL of the expense-group page: expense groups and their links to material and product groups.</summary>
    Public Class ClsSQL

        ''' <summary>
        ''' Passes the values to Command for binding, then fills a new DataTable through an adapter.
        ''' A query that matches no rows still returns a table, with its columns but no rows.
        ''' </summary>
        Private Function Query(ByVal objCnn As OdbcConnection, ByVal strSQL As String, ByVal ParamArray values() As Object) As DataTable
            Dim objDataTable As New DataTable
            Using objAdapter As New OdbcDataAdapter(Command(objCnn, strSQL, values))
                objAdapter.Fill(objDataTable)
            End Using
            Return objDataTable
        End Function

        ''' <summary>
        ''' ODBC binds "?" markers by position, not by name, so each parameter is added with an
        ''' empty name. Values must come in the order their markers appear in the SQL text. When no
        ''' values are given, the command has no parameters.
        ''' </summary>
        Private Function Command(ByVal objCnn As OdbcConnection, ByVal strSQL As String, ByVal ParamArray values() As Object) As OdbcCommand
            Dim objCmd As New OdbcCommand(strSQL, objCnn)
            For Each value As Object In values
                objCmd.Parameters.AddWithValue("", value)
            Next
            Return objCmd
        End Function

        ''' <summary>Runs a statement; on a failure returns False with the error's message in ErrMsg.</summary>
        Private Function Execute(ByVal objCnn As OdbcConnection, ByRef ErrMsg As String, ByVal strSQL As String, ByVal ParamArray values() As Object) As Boolean
            ' Only OdbcException is caught, and its message is handed back through ErrMsg. Any
            ' other exception reaches the caller. On success ErrMsg is not touched.
            Try
                Command(objCnn, strSQL, values).ExecuteNonQuery()
                Return True
            Catch ex As OdbcException
                ErrMsg = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Rows with equal Ordering fall back to PMGroupID order, so the listing is stable. For
        ''' example, orderings 1 and 2 list the group with Ordering 1 first.
        ''' </summary>
        Public Function SearchExpenseGroupName(ByVal objCnn As OdbcConnection) As DataTable
            Return Query(objCnn, "SELECT PMGroupID, PMGroupName, OtherProduct, Ordering FROM expensegroupname ORDER BY Ordering, PMGroupID")
        End Function

        Public Function SearchMaterialGroup(ByVal objCnn As OdbcConnection) As DataTable
            Return Query(objCnn, "SELECT MaterialGroupID, MaterialGroupName FROM materialgroup ORDER BY MaterialGroupID")
        End Function

        Public Function SearchProductGroup(ByVal objCnn As OdbcConnection) As DataTable
            Return Query(objCnn, "SELECT ProductGroupCode, ProductGroupName FROM productgroup ORDER BY ProductGroupCode")
        End Function

        ''' <summary>
        ''' The inner join supplies each linked material group's name. A link whose MaterialGroupID
        ''' has no row in materialgroup drops out of the result.
        ''' </summary>
        Public Function SearchExpenseMaterialByPMGroupID(ByVal objCnn As OdbcConnection, ByVal PMGroupID As Integer) As DataTable
            Return Query(objCnn, "SELECT m.MaterialGroupID, m.MaterialGroupName FROM expensematerialgroup e " &
                "INNER JOIN materialgroup m ON m.MaterialGroupID = e.MaterialGroupID WHERE e.PMGroupID = ? ORDER BY m.MaterialGroupID", PMGroupID)
        End Function

        Public Function SearchExpenseProductByPMGroupID(ByVal objCnn As OdbcConnection, ByVal PMGroupID As Integer) As DataTable
            Return Query(objCnn, "SELECT p.ProductGroupCode, p.ProductGroupName FROM expenseproductgroup e " &
                "INNER JOIN productgroup p ON p.ProductGroupCode = e.ProductGroupCode WHERE e.PMGroupID = ? ORDER BY p.ProductGroupCode", PMGroupID)
        End Function

        ''' <summary>The next free id of strField in strTable: its largest value plus one, 1 on an empty table.</summary>
        Public Function SelectMaxID(ByVal objCnn As OdbcConnection, ByVal strTable As String, ByVal strField As String) As Integer
            ' COALESCE turns the NULL from an empty table into 0, so ids 1 and 2 give 3 and no
            ' rows give 1. Table and column names cannot be "?" markers, so they go into the text
            ' inside backticks.
            Return CInt(Command(objCnn, "SELECT COALESCE(MAX(`" & strField & "`), 0) + 1 FROM `" & strTable & "`").ExecuteScalar())
        End Function

        ''' <summary>Clears the other-products flag of every group, so that at most one group holds it.</summary>
        Public Sub UpdateOtherProduct(ByVal objCnn As OdbcConnection)
            ' Clears the flag on every row, including the group about to be saved. A caller must
            ' run it before writing the one group that carries flag 1, not after.
            Command(objCnn, "UPDATE expensegroupname SET OtherProduct = 0").ExecuteNonQuery()
        End Sub

        Public Function InsertExpenseGroupName(ByVal objCnn As OdbcConnection, ByVal PMGroupID As Integer, ByVal PMGroupName As String, ByVal OtherProduct As Integer, ByVal Ordering As Integer, ByRef ErrMsg As String) As Boolean
            Return Execute(objCnn, ErrMsg, "INSERT INTO expensegroupname (PMGroupID, PMGroupName, OtherProduct, Ordering) VALUES (?, ?, ?, ?)", PMGroupID, PMGroupName, OtherProduct, Ordering)
        End Function

        Public Function UpdateExpenseGroupName(ByVal objCnn As OdbcConnection, ByVal PMGroupID As Integer, ByVal PMGroupName As String, ByVal OtherProduct As Integer, ByVal Ordering As Integer, ByRef ErrMsg As String) As Boolean
            ' PMGroupID is bound last because its "?" sits in the WHERE clause, after the three
            ' SET markers. This differs from the parameter order of the method.
            Return Execute(objCnn, ErrMsg, "UPDATE expensegroupname SET PMGroupName = ?, OtherProduct = ?, Ordering = ? WHERE PMGroupID = ?", PMGroupName, OtherProduct, Ordering, PMGroupID)
        End Function

        Public Function DeleteExpenseGroupName(ByVal objCnn As OdbcConnection, ByVal PMGroupID As Integer, ByRef ErrMsg As String) As Boolean
            ' Deletes only the group row. Its rows in expensematerialgroup and expenseproductgroup
            ' are removed by DeleteExpenseMaterialGroup and DeleteExpenseProduct.
            Return Execute(objCnn, ErrMsg, "DELETE FROM expensegroupname WHERE PMGroupID = ?", PMGroupID)
        End Function

        Public Function InsertExpenseMaterialGroup(ByVal objCnn As OdbcConnection, ByVal PMGroupID As Integer, ByVal MaterialGroupID As Integer, ByRef ErrMsg As String) As Boolean
            ' Writes one link row per call, so linking several material groups takes one call
            ' each. A rejected row returns False with the message in ErrMsg.
            Return Execute(objCnn, ErrMsg, "INSERT INTO expensematerialgroup (PMGroupID, MaterialGroupID) VALUES (?, ?)", PMGroupID, MaterialGroupID)
        End Function

        Public Function InsertExpenseProductsGroup(ByVal objCnn As OdbcConnection, ByVal PMGroupID As Integer, ByVal ProductGroupCode As String, ByRef ErrMsg As String) As Boolean
            Return Execute(objCnn, ErrMsg, "INSERT INTO expenseproductgroup (PMGroupID, ProductGroupCode) VALUES (?, ?)", PMGroupID, ProductGroupCode)
        End Function

        Public Sub DeleteExpenseMaterialGroup(ByVal objCnn As OdbcConnection, ByVal PMGroupID As Integer)
            ' Removes every material link of the group at once. Unlike the Execute-based methods,
            ' a failure here throws to the caller.
            Command(objCnn, "DELETE FROM expensematerialgroup WHERE PMGroupID = ?", PMGroupID).ExecuteNonQuery()
        End Sub

        Public Sub DeleteExpenseProduct(ByVal objCnn As OdbcConnection, ByVal PMGroupID As Integer)
            ' Same rule as DeleteExpenseMaterialGroup, applied to product links.
            Command(objCnn, "DELETE FROM expenseproductgroup WHERE PMGroupID = ?", PMGroupID).ExecuteNonQuery()
        End Sub

        ''' <summary>True when the product group is already linked to an expense group other than PMGroupID.</summary>
        Public Function CheckProductGroup(ByVal objCnn As OdbcConnection, ByVal PMGroupID As Integer, ByVal ProductGroupCode As String) As Boolean
            ' The group's own links are excluded, so re-saving a group does not count against
            ' itself. With P01 linked to group 1, checking (1, P01) gives False and checking (3,
            ' P01) gives True.
            Return CInt(Command(objCnn, "SELECT COUNT(*) FROM expenseproductgroup WHERE ProductGroupCode = ? AND PMGroupID <> ?",
                ProductGroupCode, PMGroupID).ExecuteScalar()) > 0
        End Function
    End Class
End Namespace
