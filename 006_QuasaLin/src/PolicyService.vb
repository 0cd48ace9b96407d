' Reads every row of the policy index table through the host's dataset query and turns each row
' into a Policy carrying its numeric id and location table name, logging each stage.
Imports LabTech.Interfaces

Public Module PolicyService

    Public Function GetPolicies(host As IControlCenter) As List(Of Policy)
        Logevent("Starting GetPolicies")
        Dim policies As List(Of Policy)
        Dim query As String = "select TWId, locationTableName from plugin_tw_policyindex;"
        Using ds As DataSet = host.GetDataSet(query)
            Logevent("GetPolicies query is run")

            ' Only the first result table is read, and ToList runs the mapping now, before the
            ' Using block disposes the DataSet.
            policies = ds.Tables(0).AsEnumerable().Select(Function(row) New Policy() With {.PolicyId = CInt(row.Field(Of Object)("TWId")), .PolicyName = row.Field(Of String)("locationTableName").ToString()}).ToList()
        End Using
        Logevent("Returning PolicyList")
        Return policies
    End Function


End Module
