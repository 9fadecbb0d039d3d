Imports System.Drawing.Printing

''' <summary>
''' Checks the chosen DelayStatistics rows against the upper limits of a delay limit file and
''' shows the verdicts in TableCollection's DelayCheck table, which can be exported as text and
''' printed as a report. The limit file has the header line "UPV_1GA62_DELAYLIMITS", then per
''' direction: direction, maximum upper limit (ms), check maximum (1/0), average upper limit (ms),
''' check average, Pct (percent), percentile upper limit (ms), check percentile.
''' </summary>
Public Class DelayLimitCheck
    Inherits System.Windows.Forms.Form

    Public IncludeComment As Boolean
    Public CommentText As String
    Public IncludeDetails As Boolean
    Public IncludeDUT As Boolean
    Public TestObject As Form1.ObjectDescription
    Public IncludeOperator As Boolean
    Public OperatorName As String
    Public Preview As Boolean
    ''' <summary>The limit file chosen with Browse; empty until then, and the shipped file is used.</summary>
    Public DelayLimitFile As String
    Public XMLData As TableCollection
    ''' <summary>Indices into the DelayStatistics rows; Nothing or empty when nothing is to be checked.</summary>
    Public SelectedIndex() As Integer
    Public ExportDirectory As String

    ''' <summary>The report draws these columns under these captions, and the Details columns with IncludeDetails.</summary>
    Private ReportColumns() As String = {"Direction", "Signal", "Count", "Maximum", "MaximumUpperlimit", "MaximumVerdict", "Average", "AverageUpperLimit", "AverageVerdict", "Pct", "Percentile", "PercentileUpperLimit", "PercentileVerdict", "TotalVerdict"}
    Private ReportCaptions() As String = {"Direction", "Signal", "Count", "Max. (ms)", "Limit", "Verdict", "Avg. (ms)", "Limit", "Verdict", "Pct. (%)", "Pct. (ms)", "Limit", "Verdict", "Total"}
    Private ReportDetails() As String = {"Length", "SpeedFactor", "SubtractDelay", "StartTime", "EndTime"}
    Private WithEvents Report As New UPVReport
    ''' <summary>The next row of the report; -1 before its first page.</summary>
    Private ReportRow As Integer

    Private Const Header As String = "UPV_1GA62_DELAYLIMITS"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub DelayLimitCheck_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckDataGrid.DataSource = XMLData.Tables("DelayCheck")
        CheckRows()
    End Sub

    ''' <summary>
    ''' Empties the DelayCheck table and fills one row per selected DelayStatistics row. Indices
    ''' outside the table (a marked row in an empty grid) are left out.
    ''' </summary>
    Private Sub CheckRows()
        Dim CheckTable As DataTable = XMLData.Tables("DelayCheck")
        Dim StatisticsTable As DataTable = XMLData.Tables("DelayStatistics")
        Dim Limits As Hashtable
        Dim Limit() As Double
        Dim Statistics As DataRow
        Dim Check As DataRow
        Dim Delays As New ArrayList
        Dim Passed As Boolean

        CheckTable.Rows.Clear()
        LimitFileTextBox.Text = DelayLimitFile
        If DelayLimitFile = String.Empty Then LimitFileTextBox.Text = LimitChecks.DefaultLimitFile("DelayLimits.txt")

        Dim Indices As ArrayList = LimitChecks.ValidIndices(SelectedIndex, StatisticsTable.Rows.Count)
        If Indices.Count = 0 Then
            MessageBox.Show("No delay results are selected, so there is nothing to check.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Limits = LimitChecks.ReadLimits(LimitFileTextBox.Text, Header, 7)
        If Limits Is Nothing Then
            MessageBox.Show("The delay limit file is missing or cannot be read, so nothing is checked." & vbCrLf & "'" & LimitFileTextBox.Text & "'", _
                            Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        For Each Index As Integer In Indices
            Statistics = StatisticsTable.Rows(Index)
            Delays.Clear()
            For Each Result As DataRow In Statistics.GetChildRows("DelayStatisticsDelayResult")
                Delays.Add(CDbl(Result("Delay")))
            Next
            Delays.Sort()
            Limit = Limits(Statistics("Direction").ToString())

            Check = CheckTable.NewRow()
            For Each Name As String In New String() {"Direction", "Signal", "Length", "SpeedFactor", "SubtractDelay", "StartTime", "EndTime", "AverageIdentifier"}
                Check(Name) = Statistics(Name)
            Next
            Check("Count") = Delays.Count
            Check("MaximumUpperlimit") = Limit(0)
            Check("CheckMaximum") = Limit(1) <> 0
            Check("AverageUpperLimit") = Limit(2)
            Check("CheckAverage") = Limit(3) <> 0
            Check("Pct") = Limit(4)
            Check("PercentileUpperLimit") = Limit(5)
            Check("CheckPercentile") = Limit(6) <> 0
            Passed = True
            If Delays.Count > 0 Then
                Check("Maximum") = Delays(Delays.Count - 1)
                Check("Average") = Mean(Delays)
                Check("Percentile") = Percentile(Delays, Limit(4))
                For Each Value As String In New String() {"Maximum", "Average", "Percentile"}
                    If Check("Check" & Value) Then
                        Check(Value & "Verdict") = LimitChecks.Verdict(Check(Value) <= Check(Value & "UpperLimit"))
                        Passed = Passed And Check(Value) <= Check(Value & "UpperLimit")
                    End If
                Next
            Else
                ' A row without delays has nothing that could pass a checked limit.
                Passed = Not (Check("CheckMaximum") Or Check("CheckAverage") Or Check("CheckPercentile"))
            End If
            Check("TotalVerdict") = LimitChecks.Verdict(Passed)
            CheckTable.Rows.Add(Check)
        Next
    End Sub

    Private Shared Function Mean(ByVal Values As ArrayList) As Double
        Dim Sum As Double = 0
        For Each Value As Double In Values
            Sum += Value
        Next
        Return Sum / Values.Count
    End Function

    ''' <summary>
    ''' The Pct-percentile of the sorted values by nearest rank: the smallest value that at least
    ''' Pct percent of the values do not exceed. Of ten values the 90-percentile is the ninth
    ''' smallest and the 95-percentile the largest.
    ''' </summary>
    Private Shared Function Percentile(ByVal SortedValues As ArrayList, ByVal Pct As Double) As Double
        Dim Rank As Integer = CInt(Math.Ceiling(Pct / 100.0 * SortedValues.Count))
        Rank = Math.Min(Math.Max(Rank, 1), SortedValues.Count)
        Return SortedValues(Rank - 1)
    End Function

    Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        With OpenFileDialog1
            .Title = "Load Delay Limit File"
            .Filter = "Limit Files (*.txt)|*.txt|All Files (*.*)|*.*"
            .FileName = LimitFileTextBox.Text
            If .ShowDialog() = DialogResult.OK Then
                DelayLimitFile = .FileName
                CheckRows()
            End If
        End With
    End Sub

    Private Sub ExportButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        LimitChecks.ExportTable(SaveFileDialog1, Text, LimitFileTextBox.Text, XMLData.Tables("DelayCheck"), ExportDirectory)
    End Sub

    Private Sub ReportButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportButton.Click
        Report.Landscape = True
        Report.HasFooter = True
        If Preview Then
            Report.PrintPreview()
        Else
            Report.PrintDialog()
        End If
    End Sub

    Private Sub Report_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles Report.BeginPrint
        ReportRow = -1
    End Sub

    Private Sub Report_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles Report.PrintPage
        Dim Details() As String = Nothing
        If IncludeDetails Then Details = ReportDetails
        e.HasMorePages = LimitChecks.DrawPage(e.Graphics, e.MarginBounds, Text, _
            LimitChecks.Heading(LimitFileTextBox.Text, IncludeOperator, OperatorName, IncludeDUT, TestObject, IncludeComment, CommentText), _
            XMLData.Tables("DelayCheck"), ReportColumns, ReportCaptions, Details, ReportRow)
    End Sub

End Class
