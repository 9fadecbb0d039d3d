Imports System.IO
Imports System.Drawing.Printing
Imports System.Windows.Forms.DialogResult
Imports System.Math
Imports System.Media

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub LoadSignalList()
        Dim TempXMLData As New SignalStructure
        Dim SignalRegister As DataRow
        Dim NewRow As DataRow
        Dim i As Integer


        ' Cancel leaves the current signal list as it is, and no file dialog is shown.
        If MessageBox.Show("Replace all signals currently in the list?", Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = OK Then
            'If the user wants to replace all signals in the current list
            With OpenFileDialog1
                .InitialDirectory = SignalListDir
                .Filter = "Signal list files (*.sgn)|*.sgn"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    'SIGNAL DATA HANDLING
                    XMLData.Tables("Signal").Clear()  'Clear the old signal list.
                    TempXMLData.ReadXml(.FileName)  'Load the external signal list
                    'Copy the data from the temp (external) file to the signal list
                    For Each SignalRegister In TempXMLData.Tables("Signal").Rows
                        NewRow = XMLData.Tables("Signal").NewRow
                        For i = 0 To SignalRegister.ItemArray.Length - 1
                            ' Index 0 is copied too, so replaced rows keep the ID values stored in
                            ' the file. Columns are matched by position, so SignalStructure must
                            ' list its columns in the same order as the Signal table, with no more
                            ' columns than it has.
                            NewRow(i) = SignalRegister(i) 'Row ID set by data table structure, not loaded
                        Next
                        XMLData.Tables("Signal").Rows.Add(NewRow)
                    Next
                    ' Keeps only the folder so the next dialog opens there. For "C:\Data\list.sgn"
                    ' the text from the last backslash on is removed, leaving "C:\Data". It runs
                    ' only after a file was chosen and read.
                    SignalListDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Appends with no confirmation. The existing rows are left as they are.
    ''' </summary>
    Private Sub AppendSignalList()
        Dim TempXMLData As New SignalStructure
        Dim SignalRegister As DataRow
        Dim NewRow As DataRow
        Dim ID As Integer
        Dim i As Integer
        With OpenFileDialog1
            .InitialDirectory = SignalListDir
            .Filter = "Signal list files (*.sgn)|*.sgn"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                'SIGNAL DATA HANDLING
                TempXMLData.ReadXml(.FileName)  'Load the external signal list
                ' New rows are numbered on from the current row count, and column 0 of the file is
                ' skipped. With 5 rows in the list and 3 in the file, the appended rows get IDs 6,
                ' 7 and 8. This relies on the list already holding IDs 1 to Count.
                ID = XMLData.Tables("Signal").Rows.Count
                For Each SignalRegister In TempXMLData.Tables("Signal").Rows
                    NewRow = XMLData.Tables("Signal").NewRow
                    ID = ID + 1
                    NewRow(0) = ID
                    For i = 1 To SignalRegister.ItemArray.Length - 1
                        NewRow(i) = SignalRegister(i)
                    Next
                    XMLData.Tables("Signal").Rows.Add(NewRow)
                Next
                SignalListDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Cancelling the dialog writes nothing and keeps ResultDir.
    ''' </summary>
    Private Sub SaveResults()
        Dim ResultRegister As DataRow
        ' A fresh ResultStructure is filled, so only the Statistics and Result tables reach the
        ' file. Signals and delay tables are never written here.
        Dim TempXMLData As New ResultStructure
        Dim NewRow As DataRow
        Dim i As Integer

        With SaveFileDialog1
            .InitialDirectory = ResultDir
            .Filter = "Results files (*.rlt)|*.rlt"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                'STATISTICS DATA HANDLING
                For Each ResultRegister In XMLData.Tables("Statistics").Rows
                    NewRow = TempXMLData.Tables("Statistics").NewRow
                    For i = 0 To ResultRegister.ItemArray.Length - 1
                        NewRow(i) = ResultRegister(i) 'Row ID set by data table structure, not loaded
                    Next
                    TempXMLData.Tables("Statistics").Rows.Add(NewRow)
                Next
                'RESULT DATA HANDLING
                For Each ResultRegister In XMLData.Tables("Result").Rows
                    NewRow = TempXMLData.Tables("Result").NewRow
                    For i = 0 To ResultRegister.ItemArray.Length - 1
                        NewRow(i) = ResultRegister(i) 'Row ID set by data table structure, not loaded
                    Next
                    TempXMLData.Tables("Result").Rows.Add(NewRow)
                Next

                ' WriteXml replaces any existing file of that name with the copied tables.
                TempXMLData.WriteXml(.FileName)
                ResultDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
            End If
        End With
    End Sub

    Private Sub SaveDelayResults()
        Dim ResultRegister As DataRow
        ' Only the two delay tables are copied into the new structure, so the .rld file holds
        ' delay data alone.
        Dim TempXMLData As New DelayResultStructure
        Dim NewRow As DataRow
        Dim i As Integer

        With SaveFileDialog1
            .InitialDirectory = ResultDir
            .Filter = "Results files (*.rld)|*.rld"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                'STATISTICS DATA HANDLING
                For Each ResultRegister In XMLData.Tables("DelayStatistics").Rows
                    NewRow = TempXMLData.Tables("DelayStatistics").NewRow
                    For i = 0 To ResultRegister.ItemArray.Length - 1
                        NewRow(i) = ResultRegister(i) 'Row ID set by data table structure, not loaded
                    Next
                    TempXMLData.Tables("DelayStatistics").Rows.Add(NewRow)
                Next
                'RESULT DATA HANDLING
                For Each ResultRegister In XMLData.Tables("DelayResult").Rows
                    NewRow = TempXMLData.Tables("DelayResult").NewRow
                    For i = 0 To ResultRegister.ItemArray.Length - 1
                        NewRow(i) = ResultRegister(i) 'Row ID set by data table structure, not loaded
                    Next
                    TempXMLData.Tables("DelayResult").Rows.Add(NewRow)
                Next

                TempXMLData.WriteXml(.FileName)
                ResultDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
            End If
        End With
    End Sub


    Private Sub LoadResults()
        Dim TempXMLData As New ResultStructure
        Dim ResultRegister As DataRow
        Dim NewRow As DataRow
        Dim i As Integer


        ' Cancel keeps the current results and statistics, and no file dialog is shown.
        If MessageBox.Show("Replace all results currently in the list?", Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = OK Then
            'If the user wants to replace all results in the current list
            With OpenFileDialog1
                .InitialDirectory = ResultDir
                .Filter = "Results files (*.rlt)|*.rlt"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Both the result and statistics tables are emptied before reading, so the two
                    ' always come from the same file. A failed read leaves both empty.
                    XMLData.Tables("Result").Clear()  'Clear the old result list.
                    XMLData.Tables("Statistics").Clear()  'Clear the old result list.
                    TempXMLData.ReadXml(.FileName)  'Load the external result list

                    'STATISTICS DATA HANDLING
                    'Copy the data from the temp (external) file to the statistics table
                    For Each ResultRegister In TempXMLData.Tables("Statistics").Rows
                        NewRow = XMLData.Tables("Statistics").NewRow
                        For i = 0 To ResultRegister.ItemArray.Length - 1
                            NewRow(i) = ResultRegister(i) 'Row ID set by data table structure, not loaded
                        Next
                        XMLData.Tables("Statistics").Rows.Add(NewRow)
                    Next
                    'RESULT DATA HANDLING
                    'Copy the data from the temp (external) file to the result table
                    For Each ResultRegister In TempXMLData.Tables("Result").Rows
                        NewRow = XMLData.Tables("Result").NewRow
                        For i = 0 To ResultRegister.ItemArray.Length - 1
                            NewRow(i) = ResultRegister(i) 'Row ID set by data table structure, not loaded
                        Next
                        XMLData.Tables("Result").Rows.Add(NewRow)
                    Next
                    ResultDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
            End With
        End If
    End Sub

    Private Sub LoadDelayResults()
        Dim TempXMLData As New DelayResultStructure
        Dim ResultRegister As DataRow
        Dim NewRow As DataRow
        Dim i As Integer


        ' Cancel keeps the current delay results and statistics.
        If MessageBox.Show("Replace all delay results currently in the list?", Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = OK Then
            'If the user wants to replace all delay results in the current list
            With OpenFileDialog1
                .InitialDirectory = ResultDir
                .Filter = "Results files (*.rld)|*.rld"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Both delay tables are emptied before reading, so a failed read leaves both
                    ' empty.
                    XMLData.Tables("DelayResult").Clear()  'Clear the old result list.
                    XMLData.Tables("DelayStatistics").Clear()  'Clear the old result list.
                    TempXMLData.ReadXml(.FileName)  'Load the external result list

                    'STATISTICS DATA HANDLING
                    'Copy the data from the temp (external) file to the statistics table
                    For Each ResultRegister In TempXMLData.Tables("DelayStatistics").Rows
                        NewRow = XMLData.Tables("DelayStatistics").NewRow
                        For i = 0 To ResultRegister.ItemArray.Length - 1
                            NewRow(i) = ResultRegister(i) 'Row ID set by data table structure, not loaded
                        Next
                        XMLData.Tables("DelayStatistics").Rows.Add(NewRow)
                    Next
                    'RESULT DATA HANDLING
                    'Copy the data from the temp (external) file to the result table
                    For Each ResultRegister In TempXMLData.Tables("DelayResult").Rows
                        NewRow = XMLData.Tables("DelayResult").NewRow
                        For i = 0 To ResultRegister.ItemArray.Length - 1
                            NewRow(i) = ResultRegister(i) 'Row ID set by data table structure, not loaded
                        Next
                        XMLData.Tables("DelayResult").Rows.Add(NewRow)
                    Next
                    ResultDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Reads one .rlt file and appends its statistics and results to the current tables.
    ''' </summary>
    Private Sub AppendResults()
        Dim ResultRegister As DataRow
        Dim TempXMLData As New ResultStructure
        Dim NewRow As DataRow
        Dim i As Integer
        Dim ID As Integer
        With OpenFileDialog1
            .InitialDirectory = ResultDir
            .Filter = "Results files (*.rlt)|*.rlt"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                TempXMLData.ReadXml(.FileName)  'Load the external result list
                'STATISTICS DATA HANDLING
                ID = XMLData.Tables("Statistics").Rows.Count
                For Each ResultRegister In TempXMLData.Tables("Statistics").Rows
                    NewRow = XMLData.Tables("Statistics").NewRow
                    ID = ID + 1
                    NewRow(0) = ID
                    For i = 1 To ResultRegister.ItemArray.Length - 1
                        NewRow(i) = ResultRegister(i)
                    Next
                    XMLData.Tables("Statistics").Rows.Add(NewRow)
                Next
                ID = XMLData.Tables("Result").Rows.Count
                For Each ResultRegister In TempXMLData.Tables("Result").Rows
                    NewRow = XMLData.Tables("Result").NewRow
                    ID = ID + 1
                    NewRow.Item(0) = ID
                    For i = 1 To ResultRegister.ItemArray.Length - 1
                        NewRow(i) = ResultRegister(i)
                    Next
                    XMLData.Tables("Result").Rows.Add(NewRow)
                Next
                ResultDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reads one .rld file and appends its delay statistics and results to the current tables.
    ''' </summary>
    Private Sub AppendDelayResults()
        Dim ResultRegister As DataRow
        Dim TempXMLData As New DelayResultStructure
        Dim NewRow As DataRow
        Dim i As Integer
        Dim ID As Integer
        With OpenFileDialog1
            .InitialDirectory = ResultDir
            .Filter = "Results files (*.rld)|*.rld"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                TempXMLData.ReadXml(.FileName)  'Load the external result list
                'STATISTICS DATA HANDLING
                ID = XMLData.Tables("DelayStatistics").Rows.Count
                For Each ResultRegister In TempXMLData.Tables("DelayStatistics").Rows
                    NewRow = XMLData.Tables("DelayStatistics").NewRow
                    ID = ID + 1
                    NewRow(0) = ID
                    For i = 1 To ResultRegister.ItemArray.Length - 1
                        NewRow(i) = ResultRegister(i)
                    Next
                    XMLData.Tables("DelayStatistics").Rows.Add(NewRow)
                Next
                ID = XMLData.Tables("DelayResult").Rows.Count
                For Each ResultRegister In TempXMLData.Tables("DelayResult").Rows
                    NewRow = XMLData.Tables("DelayResult").NewRow
                    ID = ID + 1
                    NewRow.Item(0) = ID
                    For i = 1 To ResultRegister.ItemArray.Length - 1
                        NewRow(i) = ResultRegister(i)
                    Next
                    XMLData.Tables("DelayResult").Rows.Add(NewRow)
                Next
                ResultDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Prints every quality result, asking for a comment and operator name first when those boxes
    ''' are ticked.
    ''' </summary>
    Private Sub ReportAll()
        Dim CommentWindow As Comment
        Dim OperatorWindow As TextEntry
        ' The mode, source and details flag are kept in fields rather than passed, so they must be
        ' set before RPT starts printing.
        ChosenMode = ReportMode.All
        ReportDataSource = SourceMode.Quality
        Details = IncludeDetailsCheckBox.Checked
        ' Quality reports go landscape only when details are included. Delay reports are always
        ' portrait.
        RPT.Landscape = Details
        RPT.HasFooter = True
        If IncludeCommentCheckBox.Checked Then
            CommentWindow = New Comment
            CommentWindow.Text = "Comment"
            ' The dialog opens with the last comment. Cancel keeps that comment unchanged for this
            ' report.
            CommentWindow.CommentText = CommentText
            If CommentWindow.ShowDialog() = Windows.Forms.DialogResult.OK Then
                CommentText = CommentWindow.CommentText
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            CommentWindow.Dispose()
            CommentWindow = Nothing
        End If
        ' The name is asked for only while OperatorName is empty, so later reports reuse the first
        ' name given. A Nothing value also compares equal to String.Empty in Visual Basic, so the
        ' first report asks.
        If IncludeOperatorCheckBox.Checked And OperatorName = String.Empty Then
            OperatorWindow = New TextEntry
            OperatorWindow.Text = "Operator Name"
            If OperatorWindow.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Cancel leaves OperatorName empty, so the next report asks again.
                OperatorName = OperatorWindow.Textstring
            End If
            OperatorWindow.Dispose()
            OperatorWindow = Nothing
        End If
        ' A preview is shown when ticked. Otherwise the print dialog lets the user choose a
        ' printer or cancel.
        If PreviewCheckBox.Checked Then
            RPT.PrintPreview()
        Else
            RPT.PrintDialog()
        End If
    End Sub

    ''' <summary>
    ''' Same as ReportAll, except that only the selected quality results are reported.
    ''' </summary>
    Private Sub ReportSelected()
        Dim CommentWindow As Comment
        Dim OperatorWindow As TextEntry
        ChosenMode = ReportMode.Selected
        ReportDataSource = SourceMode.Quality
        Details = IncludeDetailsCheckBox.Checked
        RPT.Landscape = Details
        RPT.HasFooter = True
        If IncludeCommentCheckBox.Checked Then
            CommentWindow = New Comment
            CommentWindow.Text = "Comment"
            CommentWindow.CommentText = CommentText
            If CommentWindow.ShowDialog() = Windows.Forms.DialogResult.OK Then
                CommentText = CommentWindow.CommentText
            End If
            CommentWindow.Dispose()
            CommentWindow = Nothing
        End If
        If IncludeOperatorCheckBox.Checked And OperatorName = String.Empty Then
            OperatorWindow = New TextEntry
            OperatorWindow.Text = "Operator Name"
            If OperatorWindow.ShowDialog() = Windows.Forms.DialogResult.OK Then
                OperatorName = OperatorWindow.Textstring
            End If
            OperatorWindow.Dispose()
            OperatorWindow = Nothing
        End If
        If PreviewCheckBox.Checked Then
            RPT.PrintPreview()
        Else
            RPT.PrintDialog()
        End If
    End Sub

    ''' <summary>
    ''' Prints every delay result, using the delay tab's own details, comment, operator and preview
    ''' boxes.
    ''' </summary>
    Private Sub ReportAllDelay()
        Dim CommentWindow As Comment
        Dim OperatorWindow As TextEntry
        ChosenMode = ReportMode.All
        ReportDataSource = SourceMode.Delay
        Details = DelayDetailsCheckBox.Checked
        ' Delay reports stay portrait whether or not details are chosen.
        RPT.Landscape = False
        RPT.HasFooter = True
        ' Comment and operator name are shared with the quality reports. A value entered for one
        ' report type carries over to the other.
        If DelayCommentCheckBox.Checked Then
            CommentWindow = New Comment
            CommentWindow.Text = "Comment"
            CommentWindow.CommentText = CommentText
            If CommentWindow.ShowDialog() = Windows.Forms.DialogResult.OK Then
                CommentText = CommentWindow.CommentText
            End If
            CommentWindow.Dispose()
            CommentWindow = Nothing
        End If
        If DelayOperatorCheckBox.Checked And OperatorName = String.Empty Then
            OperatorWindow = New TextEntry
            OperatorWindow.Text = "Operator Name"
            If OperatorWindow.ShowDialog() = Windows.Forms.DialogResult.OK Then
                OperatorName = OperatorWindow.Textstring
            End If
            OperatorWindow.Dispose()
            OperatorWindow = Nothing
        End If
        If DelayPreviewCheckBox.Checked Then
            RPT.PrintPreview()
        Else
            RPT.PrintDialog()
        End If
    End Sub

    ''' <summary>
    ''' Same as ReportAllDelay, except that only the selected delay results are reported.
    ''' </summary>
    Private Sub ReportSelectedDelay()
        Dim CommentWindow As Comment
        Dim OperatorWindow As TextEntry
        ChosenMode = ReportMode.Selected
        Details = DelayDetailsCheckBox.Checked
        ReportDataSource = SourceMode.Delay
        RPT.Landscape = False
        RPT.HasFooter = True
        If DelayCommentCheckBox.Checked Then
            CommentWindow = New Comment
            CommentWindow.Text = "Comment"
            CommentWindow.CommentText = CommentText
            If CommentWindow.ShowDialog() = Windows.Forms.DialogResult.OK Then
                CommentText = CommentWindow.CommentText
            End If
            CommentWindow.Dispose()
            CommentWindow = Nothing
        End If
        If DelayOperatorCheckBox.Checked And OperatorName = String.Empty Then
            OperatorWindow = New TextEntry
            OperatorWindow.Text = "Operator Name"
            If OperatorWindow.ShowDialog() = Windows.Forms.DialogResult.OK Then
                OperatorName = OperatorWindow.Textstring
            End If
            OperatorWindow.Dispose()
            OperatorWindow = Nothing
        End If
        If DelayPreviewCheckBox.Checked Then
            RPT.PrintPreview()
        Else
            RPT.PrintDialog()
        End If
    End Sub

#Region " Report pages "

    ''' <summary>
    ''' Every run of a report (a preview, and a print started from it) starts again at the header:
    ''' CurrentRowIndex -1 stands for the header, then it is the statistics row being printed.
    ''' </summary>
    Private Sub RPT_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles RPT.BeginPrint
        CurrentRowIndex = -1
        DetailsPending = False
        DetailsCount = 0
        RowCount = 0
    End Sub

    ''' <summary>
    ''' Draws one page: the title; on the first page the operator, the DUT and the comment when their
    ''' boxes are ticked; then the statistics rows that ChosenMode covers, each followed by its result
    ''' rows when Details is set, in the grid's columns. A statistics row starts on a page only with
    ''' room for itself and its first result row; result rows left over continue on the next page
    ''' under their statistics row, repeated.
    ''' </summary>
    Private Sub RPT_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles RPT.PrintPage
        Dim Quality As Boolean = (ReportDataSource = SourceMode.Quality)
        Dim Grid As DataGrid = IIf(Quality, ResultsDataGrid, DelayResultDataGrid)
        Dim Statistics As DataTable = IIf(Quality, StatisticsList, DelayStatisticsList)
        Dim Relation As DataRelation = XMLData.Relations(IIf(Quality, "StatisticsResult", "DelayStatisticsDelayResult"))
        ' The designer's styles: under Mono the results grid keeps none of them and the delay grid
        ' only its statistics style (Sub New).
        Dim Style As DataGridTableStyle = IIf(Quality, DataGridTableStyle2, DataGridTableStyle4)
        Dim DetailStyle As DataGridTableStyle = IIf(Quality, DataGridTableStyle5, DataGridTableStyle1)
        Dim Left As Single = e.MarginBounds.Left
        Dim DetailLeft As Single = Left + 20
        Dim Info As String = String.Empty
        Dim InfoSize As SizeF
        Dim Row As DataRow
        Dim Children() As DataRow
        Dim Needed As Single

        Using TitleFont As New Font("Arial", 12, FontStyle.Bold), TextFont As New Font("Arial", 8), HeadFont As New Font("Arial", 6, FontStyle.Bold), DetailFont As New Font("Arial", 6)
            CurrentPosition = e.MarginBounds.Top
            e.Graphics.DrawString(IIf(Quality, "PESQ and POLQA Results", "Delay Results"), TitleFont, Brushes.Black, Left, CurrentPosition)
            CurrentPosition += TitleFont.GetHeight(e.Graphics) + 10
            If CurrentRowIndex = -1 Then
                If IIf(Quality, IncludeOperatorCheckBox, DelayOperatorCheckBox).Checked Then Info &= "Operator: " & OperatorName & vbCrLf
                If IIf(Quality, IncludeDUTCheckBox, DelayDUTCheckBox).Checked Then
                    Info &= "Device Under Test: " & TestObject.Name & vbCrLf & "Type: " & TestObject.Type & vbCrLf & _
                            "Manufacturer: " & TestObject.Manufacturer & vbCrLf & "Serial No.: " & TestObject.Serial & vbCrLf
                End If
                If IIf(Quality, IncludeCommentCheckBox, DelayCommentCheckBox).Checked Then Info &= "Comment: " & CommentText & vbCrLf
                InfoSize = e.Graphics.MeasureString(Info, TextFont, e.MarginBounds.Width)
                e.Graphics.DrawString(Info, TextFont, Brushes.Black, New RectangleF(Left, CurrentPosition, e.MarginBounds.Width, InfoSize.Height))
                CurrentPosition += InfoSize.Height + 10
                CurrentRowIndex = 0
            End If
            ReportLine(e, Style, Nothing, HeadFont, Left, True)
            Do While CurrentRowIndex < Statistics.Rows.Count
                Row = Statistics.Rows(CurrentRowIndex)
                Children = Row.GetChildRows(Relation)
                If DetailsPending Then
                    ReportLine(e, Style, Row, TextFont, Left, True)
                    ReportLine(e, DetailStyle, Nothing, HeadFont, DetailLeft, True)
                ElseIf (ChosenMode = ReportMode.All) Or (ChosenMode = ReportMode.Selected And Row("Select").Equals(True)) Or _
                       (ChosenMode = ReportMode.Marked And CurrentRowIndex = Grid.CurrentRowIndex) Then
                    DetailsPending = Details And Children.Length > 0
                    Needed = ReportLine(e, Style, Row, TextFont, Left, False)
                    If DetailsPending Then Needed += ReportLine(e, DetailStyle, Nothing, HeadFont, DetailLeft, False) + ReportLine(e, DetailStyle, Children(0), DetailFont, DetailLeft, False)
                    If CurrentPosition + Needed > e.MarginBounds.Bottom Then
                        DetailsPending = False
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    ReportLine(e, Style, Row, TextFont, Left, True)
                    RowCount += 1
                    DetailsCount = 0
                    If DetailsPending Then ReportLine(e, DetailStyle, Nothing, HeadFont, DetailLeft, True)
                End If
                Do While DetailsPending
                    If CurrentPosition + ReportLine(e, DetailStyle, Children(DetailsCount), DetailFont, DetailLeft, False) > e.MarginBounds.Bottom Then
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    ReportLine(e, DetailStyle, Children(DetailsCount), DetailFont, DetailLeft, True)
                    DetailsCount += 1
                    DetailsPending = DetailsCount < Children.Length
                Loop
                CurrentRowIndex += 1
            Loop
            If RowCount = 0 Then e.Graphics.DrawString("No results to report.", TextFont, Brushes.Black, Left, CurrentPosition)
        End Using
    End Sub

    ''' <summary>
    ''' Measures one line of a report in the columns of Style (the grid's, without Select), spread
    ''' by the grid's widths from Left to the right margin: the column headers, wrapped, when Row is
    ''' Nothing, otherwise Row's values formatted as the grid shows them. With Draw it draws the line
    ''' at CurrentPosition and moves CurrentPosition below it. Returns the line's height.
    ''' </summary>
    Private Function ReportLine(ByVal e As PrintPageEventArgs, ByVal Style As DataGridTableStyle, ByVal Row As DataRow, ByVal Font As Font, ByVal Left As Single, ByVal Draw As Boolean) As Single
        Dim Column As DataGridColumnStyle
        Dim Total As Integer = 0
        Dim Scale As Single
        Dim Text As String
        Dim Height As Single = Font.GetHeight(e.Graphics) + 2
        Dim Format As New StringFormat(StringFormatFlags.NoWrap)

        For Each Column In Style.GridColumnStyles
            If Column.MappingName <> "Select" Then Total += Column.Width
        Next
        Scale = (e.MarginBounds.Right - Left) / Total
        ' Headers may wrap; values stay on one line, a long one (a file path) cut with an ellipsis.
        If Row Is Nothing Then Format = New StringFormat
        Format.Trimming = StringTrimming.EllipsisPath
        For Each Column In Style.GridColumnStyles
            If Column.MappingName <> "Select" Then
                If Row Is Nothing Then
                    Text = Column.HeaderText
                    Height = Max(Height, e.Graphics.MeasureString(Text, Font, CInt(Column.Width * Scale - 2)).Height + 2)
                ElseIf IsDBNull(Row(Column.MappingName)) Then
                    Text = String.Empty
                ElseIf TypeOf Row(Column.MappingName) Is Boolean Then
                    Text = IIf(Row(Column.MappingName), "x", String.Empty)
                ElseIf TypeOf Column Is DataGridTextBoxColumn AndAlso CType(Column, DataGridTextBoxColumn).Format <> String.Empty Then
                    Text = CType(Row(Column.MappingName), IFormattable).ToString(CType(Column, DataGridTextBoxColumn).Format, Nothing)
                Else
                    Text = Row(Column.MappingName).ToString
                End If
                If Draw Then e.Graphics.DrawString(Text, Font, Brushes.Black, New RectangleF(Left, CurrentPosition, Column.Width * Scale - 2, 3 * Height), Format)
                Left += Column.Width * Scale
            End If
        Next
        If Draw Then
            If Row Is Nothing Then e.Graphics.DrawLine(Pens.Black, Left - Total * Scale, CurrentPosition + Height, Left, CurrentPosition + Height)
            CurrentPosition += Height
        End If
        Return Height
    End Function

#End Region

#Region " Results Tab "

    Private Sub ExportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportButton.Click, MenuItem3.Click
        ExportResults()
    End Sub

    Private Sub ReportAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportAllButton.Click, MenuItem5.Click
        ReportAll()
    End Sub

    Private Sub ReportSelectedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportSelectedButton.Click
        ReportSelected()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        ' As on the delay tab, the grid goes back to the statistics rows first.
        ResultsDataGrid.NavigateBack()
        ReportSelected()
    End Sub

    Private Sub ClearMarkedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearMarkedButton.Click, MenuItem6.Click
        ClearMarkedResult()
    End Sub

    Private Sub ClearSelectedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSelectedButton.Click
        ClearSelectedResults()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        ResultsDataGrid.NavigateBack()
        ClearSelectedResults()
    End Sub

    Private Sub ClearAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllButton.Click, MenuItem8.Click
        ClearAllResults()
    End Sub

    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        SaveResults()
    End Sub

    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        LoadResults()
    End Sub

    Private Sub MenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem26.Click
        AppendResults()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim i As Integer
        For i = 0 To StatisticsList.Rows.Count - 1
            StatisticsList.Rows.Item(i).Item("Select") = True
        Next
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim i As Integer
        For i = 0 To StatisticsList.Rows.Count - 1
            StatisticsList.Rows.Item(i).Item("Select") = False
        Next
    End Sub

    ''' <summary>
    ''' Operator name and DUT are shared with the delay reports, so the delay tab's editors serve.
    ''' </summary>
    Private Sub EditOperatorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditOperatorButton.Click
        DelayOperatorEditButton_Click(sender, e)
    End Sub

    Private Sub EditDUTButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditDUTButton.Click
        DelayDUTEditButton_Click(sender, e)
    End Sub

    Private Sub MenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem27.Click
        Dim Marked As DataRow = MarkedResult()
        Dim Player As SoundPlayer
        If Marked IsNot Nothing Then
            If DegradedPlayer IsNot Nothing Then DegradedPlayer.Stop()
            Player = New SoundPlayer(CStr(Marked("DegradedFile")))
            ' Loaded here, a file that is no wave file is reported on this thread. Play alone loads
            ' on a thread of its own, where under Mono a failure ends the program.
            Player.Load()
            Player.Play()
            DegradedPlayer = Player
            ' Under Mono without a sound device Play never ends and keeps a processor busy, so the
            ' player is stopped once the recording's length has passed.
            Threading.Tasks.Task.Delay(CInt(Marked("Length") * 1000) + 1000).ContinueWith(Sub(T) If DegradedPlayer Is Player Then Player.Stop())
        End If
    End Sub

    Private Sub MenuItem45_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem45.Click
        Dim Marked As DataRow = MarkedResult()
        If Marked IsNot Nothing Then
            FT_Analysis(Marked("DegradedFile"), AnalysisSetupFile)
        End If
    End Sub

    ''' <summary>
    ''' Play and Analyze act on a marked result row, so they are enabled while the grid shows the
    ''' result rows of a statistics row. Mono's grid raises no Navigate event, but DataSourceChanged
    ''' both ways.
    ''' </summary>
    Private Sub ResultsDataGrid_Navigate(ByVal sender As Object, ByVal e As EventArgs) Handles ResultsDataGrid.Navigate, ResultsDataGrid.DataSourceChanged
        MenuItem27.Enabled = ResultsDataGrid.DataMember.EndsWith("StatisticsResult")
        MenuItem45.Enabled = MenuItem27.Enabled
    End Sub

    ''' <summary>
    ''' The marked result row: the grid's current row while the grid shows the result rows of a
    ''' statistics row. Returns Nothing after a warning when no result row is marked or its degraded
    ''' file is missing (a run stores degraded signals only when "Store" is ticked).
    ''' </summary>
    Private Function MarkedResult() As DataRow
        Dim Marked As BindingManagerBase = ResultsDataGrid.BindingContext(ResultsDataGrid.DataSource, ResultsDataGrid.DataMember)
        If Marked.Count > 0 AndAlso Marked.Current.Row.Table Is ResultsList AndAlso File.Exists(Marked.Current("DegradedFile").ToString) Then
            Return Marked.Current.Row
        End If
        MessageBox.Show("No degraded file of a marked result found.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return Nothing
    End Function

#End Region
End Class
