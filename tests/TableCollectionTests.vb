Imports SELDANOR.DRAROTIA.GA62_WithDelay

''' <summary>
''' Everything the program keeps in data.xml, shows in its grids and writes to .sgn/.rlt/.rld files
''' lives in TableCollection and the file DataSets built from its tables.
''' </summary>
Public Class TableCollectionTests

    Private Shared Function AddResult(ByVal Data As TableCollection, ByVal Identifier As String, ByVal Elapsed As Double) As TableCollection.ResultRow
        ' NewResultRow gives a typed ResultRow. No is set to the row count plus one, so successive
        ' calls number the rows 1, 2, 3.
        Dim Row As TableCollection.ResultRow = CType(Data.Tables("Result"), TableCollection.ResultDataTable).NewResultRow
        Row("No") = Data.Tables("Result").Rows.Count + 1
        Row("MOS") = 3.5
        Row("AverageIdentifier") = Identifier
        Row("ElapsedTime") = Elapsed
        ' A fixed time lets the round trip below compare the value exactly.
        Row("Time") = New Date(2024, 5, 6, 7, 8, 9)
        Data.Tables("Result").Rows.Add(Row)
        Return Row
    End Function

    <Fact>
    Public Sub DataXmlReadAtStartFillsTheTypedTablesCapturedAtConstruction()
        Dim Saved As New TableCollection
        AddResult(Saved, "A", 12.5)
        Dim DataFile As String = Path.GetTempFileName()
        Try
            Saved.WriteXml(DataFile)
            ' As Form1: the typed tables are captured when the DataSet is made, then ReadXml runs.
            Dim Loaded As New TableCollection
            ' The table reference is taken before ReadXml. The asserts show ReadXml fills that
            ' same table object with a typed row, so references taken at construction see the
            ' loaded rows.
            Dim ResultsList As TableCollection.ResultDataTable = Loaded.Tables("Result")
            Loaded.ReadXml(DataFile)
            Assert.Equal(1, ResultsList.Rows.Count)
            Assert.IsType(Of TableCollection.ResultRow)(ResultsList.Rows(0))
            Assert.Equal(12.5, ResultsList.Rows(0)("ElapsedTime"))
            Assert.Equal(New Date(2024, 5, 6, 7, 8, 9), ResultsList.Rows(0)("Time"))
        Finally
            File.Delete(DataFile)
        End Try
    End Sub

    <Fact>
    Public Sub StatisticsRowsFindTheirResultRowsThroughTheRelations()
        Dim Data As New TableCollection
        AddResult(Data, "A", 0)
        AddResult(Data, "B", 0)
        AddResult(Data, "A", 1)
        Dim Statistics As DataRow = Data.Tables("Statistics").NewRow
        Statistics("AverageIdentifier") = "A"
        Data.Tables("Statistics").Rows.Add(Statistics)
        ' The relation matches on AverageIdentifier. Of the results A, B, A, two carry A, so
        ' GetChildRows returns 2.
        Assert.Equal(2, Statistics.GetChildRows("StatisticsResult").Length)

        Dim DelayResult As TableCollection.DelayResultRow = CType(Data.Tables("DelayResult"), TableCollection.DelayResultDataTable).NewDelayResultRow
        DelayResult("AverageIdentifier") = "D"
        Data.Tables("DelayResult").Rows.Add(DelayResult)
        ' NewRow returns a DataRow that is assigned to the typed variable without a cast.
        Dim DelayStatistics As TableCollection.DelayStatisticsRow = Data.Tables("DelayStatistics").NewRow
        DelayStatistics("AverageIdentifier") = "D"
        Data.Tables("DelayStatistics").Rows.Add(DelayStatistics)
        ' Assert.Same requires the very row object that was added, not an equal copy.
        Assert.Same(DelayResult, DelayStatistics.GetChildRows("DelayStatisticsDelayResult").Single())
    End Sub

    <Fact>
    Public Sub SignalListWrittenAndReadBackKeepsEveryColumnInPlace()
        Dim Data As New TableCollection
        Dim Signals As DataTable = Data.Tables("Signal")
        ' The values follow column order: No 1, Select True, Name, Length 8.0, Level -10.0, an
        ' empty column, and FolderPath.
        Signals.Rows.Add(1, True, "speech1", 8.0, -10.0, DBNull.Value, "/signals")
        Dim ListFile As String = Path.GetTempFileName()
        Try
            ' SaveSignalList and LoadSignalList copy the columns by position.
            Dim Saved As New SignalStructure
            ' ItemArray carries the values by position, so the test passes only if
            ' SignalStructure's Signal table has the same columns in the same order.
            Saved.Tables("Signal").Rows.Add(Signals.Rows(0).ItemArray)
            Saved.WriteXml(ListFile)
            Dim Read As New SignalStructure
            Read.ReadXml(ListFile)
            ' Names and types are compared column by column, so a swapped or retyped column fails
            ' the test.
            Assert.Equal(Signals.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName & c.DataType.Name),
                         Read.Tables("Signal").Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName & c.DataType.Name))
            Assert.Equal(Signals.Rows(0).ItemArray, Read.Tables("Signal").Rows.Cast(Of DataRow).Single().ItemArray)
        Finally
            File.Delete(ListFile)
        End Try
    End Sub

End Class
