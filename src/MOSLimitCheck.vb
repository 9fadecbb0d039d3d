Imports System.Drawing.Printing

''' <summary>
''' Checks the chosen Statistics rows against the lower limits of a MOS limit file and shows the
''' verdicts in a table of its own, which can be exported as text and printed as a report. The
''' limit file has the header line "UPV_1GA62_MOSLIMITS", then per direction: direction, average
''' MOS lower limit, check average (1/0), minimum MOS lower limit, check minimum.
''' </summary>
Public Class MOSLimitCheck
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
    Public MOSLimitFile As String
    Public XMLData As TableCollection
    ''' <summary>Indices into the Statistics rows; Nothing or empty when nothing is to be checked.</summary>
    Public SelectedIndex() As Integer
    Public ExportDirectory As String

    ''' <summary>The report draws these columns under these captions, and the Details columns with IncludeDetails.</summary>
    Private ReportColumns() As String = {"Direction", "Measurement", "Band", "Signal", "MOSAverage", "AverageLowerLimit", "AverageVerdict", "MOSMin", "MinimumLowerLimit", "MinimumVerdict", "TotalVerdict"}
    Private ReportCaptions() As String = {"Direction", "Measurement", "Band", "Signal", "Avg. MOS", "Limit", "Verdict", "Min. MOS", "Limit", "Verdict", "Total"}
    Private ReportDetails() As String = {"Length", "AverageIdentifier"}
    Private WithEvents Report As New UPVReport
    ''' <summary>The next row of the report; -1 before its first page.</summary>
    Private ReportRow As Integer

    Private Const Header As String = "UPV_1GA62_MOSLIMITS"
    Private CheckTable As New DataTable("MOSCheck")

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        CheckTable.Columns.Add("Direction", GetType(String))
        CheckTable.Columns.Add("Measurement", GetType(String))
        CheckTable.Columns.Add("Band", GetType(String))
        CheckTable.Columns.Add("Signal", GetType(String))
        CheckTable.Columns.Add("Length", GetType(Double))
        CheckTable.Columns.Add("MOSAverage", GetType(Double))
        CheckTable.Columns.Add("AverageLowerLimit", GetType(Double))
        CheckTable.Columns.Add("CheckAverage", GetType(Boolean))
        CheckTable.Columns.Add("AverageVerdict", GetType(String))
        CheckTable.Columns.Add("MOSMin", GetType(Double))
        CheckTable.Columns.Add("MinimumLowerLimit", GetType(Double))
        CheckTable.Columns.Add("CheckMinimum", GetType(Boolean))
        CheckTable.Columns.Add("MinimumVerdict", GetType(String))
        CheckTable.Columns.Add("TotalVerdict", GetType(String))
        CheckTable.Columns.Add("AverageIdentifier", GetType(String))
        CheckDataGrid.DataSource = CheckTable

    End Sub

    Private Sub MOSLimitCheck_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckRows()
    End Sub

    ''' <summary>
    ''' Empties the check table and fills one row per selected Statistics row. Indices outside the
    ''' table (a marked row in an empty grid) are left out.
    ''' </summary>
    Private Sub CheckRows()
        Dim StatisticsTable As DataTable = XMLData.Tables("Statistics")
        Dim Limits As Hashtable
        Dim Limit() As Double
        Dim Statistics As DataRow
        Dim Check As DataRow
        Dim Passed As Boolean

        CheckTable.Rows.Clear()
        LimitFileTextBox.Text = MOSLimitFile
        If MOSLimitFile = String.Empty Then LimitFileTextBox.Text = LimitChecks.DefaultLimitFile("MOSLimits.txt")

        Dim Indices As ArrayList = LimitChecks.ValidIndices(SelectedIndex, StatisticsTable.Rows.Count)
        If Indices.Count = 0 Then
            MessageBox.Show("No results are selected, so there is nothing to check.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Limits = LimitChecks.ReadLimits(LimitFileTextBox.Text, Header, 4)
        If Limits Is Nothing Then
            MessageBox.Show("The MOS limit file is missing or cannot be read, so nothing is checked." & vbCrLf & "'" & LimitFileTextBox.Text & "'", _
                            Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        For Each Index As Integer In Indices
            Statistics = StatisticsTable.Rows(Index)
            Limit = Limits(Statistics("Direction").ToString())

            Check = CheckTable.NewRow()
            For Each Name As String In New String() {"Direction", "Measurement", "Band", "Signal", "Length", "MOSAverage", "MOSMin", "AverageIdentifier"}
                Check(Name) = Statistics(Name)
            Next
            Check("AverageLowerLimit") = Limit(0)
            Check("CheckAverage") = Limit(1) <> 0
            Check("MinimumLowerLimit") = Limit(2)
            Check("CheckMinimum") = Limit(3) <> 0
            Passed = True
            If Check("CheckAverage") Then
                Check("AverageVerdict") = LimitChecks.Verdict(Check("MOSAverage") >= Limit(0))
                Passed = Passed And Check("MOSAverage") >= Limit(0)
            End If
            If Check("CheckMinimum") Then
                Check("MinimumVerdict") = LimitChecks.Verdict(Check("MOSMin") >= Limit(2))
                Passed = Passed And Check("MOSMin") >= Limit(2)
            End If
            Check("TotalVerdict") = LimitChecks.Verdict(Passed)
            CheckTable.Rows.Add(Check)
        Next
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        With OpenFileDialog1
            .Title = "Load MOS Limit File"
            .Filter = "Limit Files (*.txt)|*.txt|All Files (*.*)|*.*"
            .FileName = LimitFileTextBox.Text
            If .ShowDialog() = DialogResult.OK Then
                MOSLimitFile = .FileName
                CheckRows()
            End If
        End With
    End Sub

    Private Sub ExportButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportButton.Click
        LimitChecks.ExportTable(SaveFileDialog1, Text, LimitFileTextBox.Text, CheckTable, ExportDirectory)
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
            CheckTable, ReportColumns, ReportCaptions, Details, ReportRow)
    End Sub

End Class
