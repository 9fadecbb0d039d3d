' Writes the form's result tables to a user-chosen text file as delimited text. Each of the four
' export routines asks for a file name through SaveFileDialog1 and opens it as file number 1. It
' picks a tab or comma separator from the chosen filter, then writes a statistics section and a
' results section, each as a title line, a header row and one line per data row. The plain exports
' write every row in table order; the selected exports write only statistics rows whose Select
' cell is True and take results from the child rows of those rows through a data relation.
' ExportDir is shared state: it is read as the dialog's starting folder and, after a successful
' write, set to the folder of the file just saved.
#Region "Imports"
Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
#End Region 'Imports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Subs"
    ''' <summary>
    ''' Writes every row of StatisticsList and then every row of ResultsList. If the dialog is
    ''' cancelled, nothing is written and ExportDir keeps its value.
    ''' </summary>
    Private Sub ExportResults()

        ' Any exception from here to the folder update lands in the Catch. It calls FileClose()
        ' with no argument, which closes every file opened with FileOpen, and shows a generic
        ' error box titled with the form's caption; lines already printed stay in the file.
        Try

            'Get file name from user
            With SaveFileDialog1
                .Title = "Results File"
                ' The dialog properties are reassigned on every call, so the suggested name is
                ' Curve each time, whatever the user typed before.
                .FileName = "Curve"
                .Filter = "Tab Separated Text File (*.txt)|*.txt|Comma Separated File (*.csv)|*.csv"
                ' ExportDir changes only after a successful write, when everything from the last
                ' directory separator on is removed from the chosen path. Saving C:\Data\Curve.txt
                ' (last separator at index 7, length 17, so 10 characters removed) makes the next
                ' dialog start in C:\Data.
                .InitialDirectory = ExportDir

                ' OpenMode.Output creates the chosen file or replaces the contents of an existing
                ' one.
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim dividerChar As Char
                    Dim inString As String
                    Dim iLoop As Integer
                    Dim jLoop As Integer

                    'Open file
                    FileOpen(1, .FileName, OpenMode.Output)

                    ' FilterIndex is 1-based and follows the order of the Filter string. Index 1
                    ' is the .txt entry and gets tab separators; any other index, here 2 for .csv,
                    ' gets commas.
                    If .FilterIndex = 1 Then
                        dividerChar = Convert.ToChar(vbTab)
                    Else
                        dividerChar = ","c
                    End If

                    'Output Statistics
                    PrintLine(1, "Statistics")
                    ' Header labels are written without Quoted, since none holds a comma, tab or
                    ' quote. The header has 13 labels, and each data line has column 0 plus
                    ' columns 2 to Count-2, so they line up when StatisticsList has 15 columns.
                    ' Adding or removing a table column means changing this list too.
                    inString = "No." & dividerChar & _
                               "Measurement" & dividerChar & _
                               "Bandwidth" & dividerChar & _
                               "Direction" & dividerChar & _
                               "Signal" & dividerChar & _
                               "Length" & dividerChar & _
                               "Avg. MOS" & dividerChar & _
                               "Max. MOS" & dividerChar & _
                               "Min. MOS" & dividerChar & _
                               "Avg. delay" & dividerChar & _
                               "Max. delay" & dividerChar & _
                               "Min. delay" & dividerChar & _
                               "Identifier"
                    PrintLine(1, inString)

                    ' With an empty table, only the section title and the header row are written.
                    For iLoop = 0 To StatisticsList.Rows.Count - 1
                        ' Column 0 is written as is, without Quoted. A DBNull cell anywhere
                        ' becomes an empty field, because DBNull.ToString returns an empty string.
                        inString = StatisticsList.Rows(iLoop).Item(0).ToString
                        ' Column 1 and the last column of StatisticsList are not exported.
                        For jLoop = 2 To StatisticsList.Columns.Count - 2
                            inString = inString & dividerChar & _
                                       Quoted(StatisticsList.Rows(iLoop).Item(jLoop).ToString, dividerChar)
                        Next

                        PrintLine(1, inString)
                    Next

                    'Output Results
                    PrintLine(1, "Result")
                    'Output Results
                    inString = "No." & dividerChar & _
                               "Measurement" & dividerChar & _
                               "Bandwidth" & dividerChar & _
                               "Direction" & dividerChar & _
                               "Signal" & dividerChar & _
                               "Normalized" & dividerChar & _
                               "MOS" & dividerChar & _
                               "Gain" & dividerChar & _
                               "Length" & dividerChar & _
                               "Ref. level" & dividerChar & _
                               "Deg. level" & dividerChar & _
                               "Attenuation" & dividerChar & _
                               "Avg. delay" & dividerChar & _
                               "S/N ref." & dividerChar & _
                               "S/N deg." & dividerChar & _
                               "Act. speech ratio ref." & dividerChar & _
                               "Act. speech ratio deg." & dividerChar & _
                               "Min. delay" & dividerChar & _
                               "Max. delay" & dividerChar & _
                               "Deg. file" & dividerChar & _
                               "Identifier" & dividerChar & _
                               "Elapsed Time"
                    PrintLine(1, inString)

                    ' Result lines follow ResultsList order and are not grouped under their
                    ' statistics rows.
                    For iLoop = 0 To ResultsList.Rows.Count - 1
                        inString = ResultsList.Rows(iLoop).Item(0).ToString
                        ' The results header has 22 labels, and data lines hold column 0 plus
                        ' columns 1 to Count-2. The two line up for a 23-column ResultsList, with
                        ' only the last column left out.
                        For jLoop = 1 To ResultsList.Columns.Count - 2
                            inString = inString & dividerChar & _
                                       Quoted(ResultsList.Rows(iLoop).Item(jLoop).ToString, dividerChar)
                        Next

                        PrintLine(1, inString)
                    Next

                    'Close file
                    FileClose(1)

                    'Get directory name
                    ExportDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
            End With

        Catch ex As Exception

            'Close file
            FileClose()

            'Show error message
            MessageBox.Show("Error during results export.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub 'ExportResults

    ''' <summary>
    ''' A field that holds the divider or a quote is put in quotes, its quotes doubled, so that
    ''' "a,b" stays one field of a comma-separated line.
    ''' </summary>
    Private Shared Function Quoted(ByVal Field As String, ByVal Divider As Char) As String
        ' A field stays bare only when it holds neither the divider nor a double quote. With a tab
        ' divider, a comma alone does not cause quoting.
        If Field.IndexOf(Divider) < 0 And Field.IndexOf(""""c) < 0 Then Return Field
        ' Inner quotes are doubled before wrapping. For example, a field reading 5" gap is written
        ' as "5"" gap".
        Return """" & Field.Replace("""", """""") & """"
    End Function

    ''' <summary>
    ''' Uses the same dialog, separator, quoting and folder handling as ExportResults, but only
    ''' statistics rows whose Select cell is True are written. The results section lists the child
    ''' rows of each selected row through the StatisticsResult relation, grouped by parent in
    ''' StatisticsList order. Results whose parent is not selected are left out.
    ''' </summary>
    Private Sub ExportSelectedResults()

        ' On failure, all files opened with FileOpen are closed and the same generic message is
        ' shown.
        Try

            'Get file name from user
            With SaveFileDialog1
                .Title = "Results File"
                .FileName = "Curve"
                .Filter = "Tab Separated Text File (*.txt)|*.txt|Comma Separated File (*.csv)|*.csv"
                .InitialDirectory = ExportDir

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Each child DataRow returned by GetChildRows is converted to this row type by
                    ' the For Each below.
                    Dim resultLine As TableCollection.ResultRow
                    Dim dividerChar As Char
                    Dim inString As String
                    Dim iLoop As Integer
                    Dim jLoop As Integer

                    'Open file
                    FileOpen(1, .FileName, OpenMode.Output)

                    If .FilterIndex = 1 Then
                        dividerChar = Convert.ToChar(vbTab)
                    Else
                        dividerChar = ","c
                    End If

                    'Output Statistics
                    PrintLine(1, "Statistics")
                    inString = "No." & dividerChar & _
                               "Measurement" & dividerChar & _
                               "Bandwidth" & dividerChar & _
                               "Direction" & dividerChar & _
                               "Signal" & dividerChar & _
                               "Length" & dividerChar & _
                               "Avg. MOS" & dividerChar & _
                               "Max. MOS" & dividerChar & _
                               "Min. MOS" & dividerChar & _
                               "Avg. delay" & dividerChar & _
                               "Max. delay" & dividerChar & _
                               "Min. delay" & dividerChar & _
                               "Identifier"
                    PrintLine(1, inString)

                    For iLoop = 0 To StatisticsList.Rows.Count - 1
                        ' The Select cell comes back from Item as an Object and is compared with
                        ' True through late binding.
                        If StatisticsList.Rows(iLoop).Item("Select") = True Then
                            inString = StatisticsList.Rows(iLoop).Item(0).ToString
                            For jLoop = 2 To StatisticsList.Columns.Count - 2
                                inString = inString & dividerChar & _
                                           Quoted(StatisticsList.Rows(iLoop).Item(jLoop).ToString, dividerChar)
                            Next

                            PrintLine(1, inString)
                        End If
                    Next

                    'Output Results
                    PrintLine(1, "Result")
                    'Output Results
                    inString = "No." & dividerChar & _
                               "Measurement" & dividerChar & _
                               "Bandwidth" & dividerChar & _
                               "Direction" & dividerChar & _
                               "Signal" & dividerChar & _
                               "Normalized" & dividerChar & _
                               "MOS" & dividerChar & _
                               "Gain" & dividerChar & _
                               "Length" & dividerChar & _
                               "Ref. level" & dividerChar & _
                               "Deg. level" & dividerChar & _
                               "Attenuation" & dividerChar & _
                               "Avg. delay" & dividerChar & _
                               "S/N ref." & dividerChar & _
                               "S/N deg." & dividerChar & _
                               "Act. speech ratio ref." & dividerChar & _
                               "Act. speech ratio deg." & dividerChar & _
                               "Min. delay" & dividerChar & _
                               "Max. delay" & dividerChar & _
                               "Deg. file" & dividerChar & _
                               "Identifier" & dividerChar & _
                               "Elapsed Time"
                    PrintLine(1, inString)

                    ' The second pass walks StatisticsList again rather than ResultsList. Because
                    ' of this, both sections cover the same selection, and a result row with no
                    ' parent statistics row never appears.
                    For iLoop = 0 To StatisticsList.Rows.Count - 1
                        If StatisticsList.Rows(iLoop).Item("Select") = True Then
                            ' Child rows of one statistics row keep the order that GetChildRows
                            ' returns them in.
                            For Each resultLine In StatisticsList.Rows(iLoop).GetChildRows("StatisticsResult")
                                inString = resultLine.Item(0).ToString
                                ' The column range comes from ResultsList, so the child rows are
                                ' expected to have that table's layout. Fields are chosen as in
                                ' ExportResults: column 0, then columns 1 to Count-2.
                                For jLoop = 1 To ResultsList.Columns.Count - 2
                                    inString = inString & dividerChar & _
                                               Quoted(resultLine.Item(jLoop).ToString, dividerChar)
                                Next

                                PrintLine(1, inString)
                            Next
                        End If
                    Next

                    'Close file
                    FileClose(1)

                    'Get directory name
                    ExportDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
            End With

        Catch ex As Exception

            'Close file
            FileClose()

            'Show error message
            MessageBox.Show("Error during results export.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub 'ExportSelectedResults

    ''' <summary>
    ''' Writes every row of DelayStatisticsList and then every row of DelayResultsList. The dialog,
    ''' separator, quoting, error handling and ExportDir update all work as in ExportResults; only
    ''' the tables, headers and column ranges differ.
    ''' </summary>
    Private Sub ExportDelayResults()

        Try

            'Get file name from user
            With SaveFileDialog1
                .Title = "Results File"
                .FileName = "Curve"
                .Filter = "Tab Separated Text File (*.txt)|*.txt|Comma Separated File (*.csv)|*.csv"
                .InitialDirectory = ExportDir

                ' Cancelling leaves any existing file and ExportDir untouched.
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim dividerChar As Char
                    Dim inString As String
                    Dim iLoop As Integer
                    Dim jLoop As Integer

                    'Open file
                    FileOpen(1, .FileName, OpenMode.Output)

                    If .FilterIndex = 1 Then
                        dividerChar = Convert.ToChar(vbTab)
                    Else
                        dividerChar = ","c
                    End If

                    'Output Delay Statistics
                    PrintLine(1, "Delay Statistics")
                    ' The delay statistics header has 14 labels. Data lines hold column 0 plus
                    ' columns 2 to Count-1, so unlike the statistics export the last column is
                    ' kept and only column 1 is left out; the two line up for a 15-column
                    ' DelayStatisticsList.
                    inString = "No." & dividerChar & _
                               "Direction" & dividerChar & _
                               "Signal" & dividerChar & _
                               "Length" & dividerChar & _
                               "Speed Factor" & dividerChar & _
                               "Subtract" & dividerChar & _
                               "Start Time" & dividerChar & _
                               "End Time" & dividerChar & _
                               "Avg. delay" & dividerChar & _
                               "Max. delay" & dividerChar & _
                               "Min. delay" & dividerChar & _
                               "Max. S/N Factor" & dividerChar & _
                               "Min. S/N Factor" & dividerChar & _
                               "Identifier"

                    PrintLine(1, inString)

                    ' Rows are written in table order, one line each, even when the table is
                    ' empty.
                    For iLoop = 0 To DelayStatisticsList.Rows.Count - 1
                        inString = DelayStatisticsList.Rows(iLoop).Item(0).ToString
                        For jLoop = 2 To DelayStatisticsList.Columns.Count - 1
                            inString = inString & dividerChar & _
                                       Quoted(DelayStatisticsList.Rows(iLoop).Item(jLoop).ToString, dividerChar)
                        Next

                        PrintLine(1, inString)
                    Next

                    'Output Delay Results
                    PrintLine(1, "Delay Result")
                    ' The delay results header has 12 labels, and every column of DelayResultsList
                    ' is written (column 0, then 1 to Count-1). The two line up for a 12-column
                    ' table.
                    inString = "No." & dividerChar & _
                               "Direction" & dividerChar & _
                               "Signal" & dividerChar & _
                               "Length" & dividerChar & _
                               "Speed Factor" & dividerChar & _
                               "Subtract" & dividerChar & _
                               "Time" & dividerChar & _
                               "Delay" & dividerChar & _
                               "S/N Factor" & dividerChar & _
                               "Curve File" & dividerChar & _
                               "Identifier" & dividerChar & _
                               "Elapsed Time"

                    PrintLine(1, inString)

                    For iLoop = 0 To DelayResultsList.Rows.Count - 1
                        inString = DelayResultsList.Rows(iLoop).Item(0).ToString
                        ' The upper bound here is Count-1, not Count-2 as in the results export,
                        ' so the last column is included.
                        For jLoop = 1 To DelayResultsList.Columns.Count - 1
                            inString = inString & dividerChar & _
                                       Quoted(DelayResultsList.Rows(iLoop).Item(jLoop).ToString, dividerChar)
                        Next

                        PrintLine(1, inString)
                    Next

                    'Close file
                    FileClose(1)

                    'Get directory name
                    ExportDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
            End With

        Catch ex As Exception

            'Close file
            FileClose()

            'Show error message
            MessageBox.Show("Error during results export.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub 'ExportDelayResults

    ''' <summary>
    ''' Same layout as ExportDelayResults, but only delay statistics rows whose Select column is
    ''' True are written, and results are taken as children of those rows.
    ''' </summary>
    Private Sub ExportSelectedDelayResults()

        ' Any failure closes all files opened with FileOpen and shows the generic export error.
        ' What was printed before the failure remains in the file.
        Try

            'Get file name from user
            With SaveFileDialog1
                .Title = "Results File"
                .FileName = "Curve"
                .Filter = "Tab Separated Text File (*.txt)|*.txt|Comma Separated File (*.csv)|*.csv"
                .InitialDirectory = ExportDir

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Child DataRows from the DelayStatisticsDelayResult relation are converted to
                    ' this type by the For Each below.
                    Dim resultLine As TableCollection.DelayResultRow
                    Dim dividerChar As Char
                    Dim inString As String
                    Dim iLoop As Integer
                    Dim jLoop As Integer

                    'Open file
                    FileOpen(1, .FileName, OpenMode.Output)

                    ' The tab or comma choice is made once and used for every header and data line
                    ' in the file.
                    If .FilterIndex = 1 Then
                        dividerChar = Convert.ToChar(vbTab)
                    Else
                        dividerChar = ","c
                    End If

                    'Output Delay Statistics
                    PrintLine(1, "Delay Statistics")
                    inString = "No." & dividerChar & _
                               "Direction" & dividerChar & _
                               "Signal" & dividerChar & _
                               "Length" & dividerChar & _
                               "Speed Factor" & dividerChar & _
                               "Subtract" & dividerChar & _
                               "Start Time" & dividerChar & _
                               "End Time" & dividerChar & _
                               "Avg. delay" & dividerChar & _
                               "Max. delay" & dividerChar & _
                               "Min. delay" & dividerChar & _
                               "Max. S/N Factor" & dividerChar & _
                               "Min. S/N Factor" & dividerChar & _
                               "Identifier"

                    PrintLine(1, inString)

                    For iLoop = 0 To DelayStatisticsList.Rows.Count - 1
                        ' Only selected delay statistics rows are written. The same Select test in
                        ' the second pass decides which results follow, so both sections reflect
                        ' one selection.
                        If DelayStatisticsList.Rows(iLoop).Item("Select") = True Then
                            inString = DelayStatisticsList.Rows(iLoop).Item(0).ToString
                            For jLoop = 2 To DelayStatisticsList.Columns.Count - 1
                                inString = inString & dividerChar & _
                                           Quoted(DelayStatisticsList.Rows(iLoop).Item(jLoop).ToString, dividerChar)
                            Next

                            PrintLine(1, inString)
                        End If
                    Next

                    'Output Delay Results
                    PrintLine(1, "Delay Result")
                    inString = "No." & dividerChar & _
                               "Direction" & dividerChar & _
                               "Signal" & dividerChar & _
                               "Length" & dividerChar & _
                               "Speed Factor" & dividerChar & _
                               "Subtract" & dividerChar & _
                               "Time" & dividerChar & _
                               "Delay" & dividerChar & _
                               "S/N Factor" & dividerChar & _
                               "Curve File" & dividerChar & _
                               "Identifier" & dividerChar & _
                               "Elapsed Time"

                    PrintLine(1, inString)

                    ' This is a second walk over DelayStatisticsList rather than DelayResultsList.
                    ' A delay result whose parent is not selected, or that has no parent, is not
                    ' written.
                    For iLoop = 0 To DelayStatisticsList.Rows.Count - 1
                        If DelayStatisticsList.Rows(iLoop).Item("Select") = True Then
                            ' Results come through the relation on AverageIdentifier, grouped by
                            ' statistics row in DelayStatisticsList order.
                            For Each resultLine In DelayStatisticsList.Rows(iLoop).GetChildRows("DelayStatisticsDelayResult")
                                inString = resultLine.Item(0).ToString
                                ' The column range comes from DelayResultsList, so each child row
                                ' is written with all of its columns, the same way
                                ' ExportDelayResults writes its rows.
                                For jLoop = 1 To DelayResultsList.Columns.Count - 1
                                    inString = inString & dividerChar & _
                                               Quoted(resultLine.Item(jLoop).ToString, dividerChar)
                                Next

                                PrintLine(1, inString)
                            Next
                        End If
                    Next

                    'Close file
                    FileClose(1)

                    'Get directory name
                    ExportDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
            End With

        Catch ex As Exception

            'Close file
            FileClose()

            'Show error message
            MessageBox.Show("Error during results export.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub 'ExportSelectedDelayResults
#End Region 'Subs

End Class 'Form1
