Option Strict Off
Option Explicit On

''' <summary>
''' A signal list file (.sgn): the Signal table alone. Form1 copies rows in and out by column
''' position, so the table is TableCollection's own Signal table class.
''' </summary>
Public Class SignalStructure
    Inherits Global.System.Data.DataSet

    Public Sub New()
        MyBase.New
        Me.DataSetName = "SignalStructure"
        Me.Tables.Add(New TableCollection.SignalDataTable)
    End Sub

End Class
