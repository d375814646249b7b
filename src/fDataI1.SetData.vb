' Each call grows the DT and T arrays by one, pairing a new DataTable with the current Tab before
' mFunction.GetData receives it with the SQL.
Partial Public Class fDataI1
    Inherits Form

    Sub SetData(ByVal SQL As String)
        IT += 1
        ReDim Preserve DT(IT), T(IT)
        DT(IT) = New DataTable
        T(IT) = Tab
        mFunction.GetData(DT(IT), SQL, True)
    End Sub
End Class
