Imports System.IO
Imports System.Drawing.Printing
Imports System.Windows.Forms.DialogResult
Imports System.Math
Imports SELDANOR.UnitTest
Imports UpvFramework

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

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
End Class
