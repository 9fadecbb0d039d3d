Option Strict Off
Option Explicit On

''' <summary>
''' A delay results file (.rld): the DelayStatistics and DelayResult tables, built from
''' TableCollection's table classes so that rows copied by column position line up.
''' </summary>
Public Class DelayResultStructure
    Inherits Global.System.Data.DataSet

    Public Sub New()
        MyBase.New
        Me.DataSetName = "DelayResultStructure"
        Me.Tables.Add(New TableCollection.DelayStatisticsDataTable)
        Me.Tables.Add(New TableCollection.DelayResultDataTable)
    End Sub

End Class
