Option Strict Off
Option Explicit On

''' <summary>
''' A results file (.rlt): the Statistics and Result tables, built from TableCollection's table
''' classes so that rows copied by column position line up.
''' </summary>
Public Class ResultStructure
    Inherits Global.System.Data.DataSet

    Public Sub New()
        MyBase.New
        Me.DataSetName = "ResultStructure"
        Me.Tables.Add(New TableCollection.StatisticsDataTable)
        Me.Tables.Add(New TableCollection.ResultDataTable)
    End Sub

End Class
