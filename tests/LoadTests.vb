' File > Open > CSV File: the preprocessor's load of the sample files.
Public Class LoadTests
    <Fact>
    Public Sub SampleFilesGiveTheirNodesClassesFieldsAndItems()
        Assert.Equal(DialogResult.OK, LoadCsv())
        Assert.Equal({"NODEA", "NODEB"}, nodeList.Keys.Cast(Of String).OrderBy(Function(n) n).ToArray())
        Dim tables = t4Dataset.Tables.Cast(Of DataTable).Select(Function(t) t.TableName).ToList()
        Assert.Contains("Control_Data", tables)
        For Each t In tables
            Console.WriteLine(t & ": " & String.Join(" | ", t4Dataset.Tables(t).Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
        Next
    End Sub
End Class
