Imports System.Globalization
Imports System.IO

''' <summary>
''' What MOSLimitCheck and DelayLimitCheck share: reading a limit file, the verdict texts, the
''' text export of a check table and the drawing of its report pages.
''' </summary>
Friend Module LimitChecks

    ''' <summary>
    ''' The directions a limit file must give a line for, spelled as the Direction column of the
    ''' results spells them.
    ''' </summary>
    Friend ReadOnly Directions() As String = {"Uplink", "Downlink", "Network Loop", "Mobile Loop"}

    ''' <summary>
    ''' The limit file shipped in the Files folder beside the program, used while no other file
    ''' has been chosen.
    ''' </summary>
    Friend Function DefaultLimitFile(ByVal Name As String) As String
        Return Path.Combine(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Files"), Name)
    End Function

    ''' <summary>
    ''' Reads a limit file: the header line, then one line per direction, e.g.
    ''' "Uplink,3.0,1,2.5,1": the direction and FieldCount comma-separated numbers with "." as the
    ''' decimal separator (a check flag is 1 or 0). Blank lines are skipped. Returns a table from
    ''' each direction to its numbers, or Nothing when the file is missing, has another header, a
    ''' line with another number of fields or a value that is not a number, or lacks a direction.
    ''' </summary>
    Friend Function ReadLimits(ByVal FileName As String, ByVal Header As String, ByVal FieldCount As Integer) As Hashtable
        Dim Limits As New Hashtable
        Dim Lines() As String
        Dim Fields() As String
        Dim Values() As Double
        Dim I As Integer
        Dim J As Integer

        Try
            Lines = File.ReadAllLines(FileName)
            If Lines.Length = 0 OrElse Lines(0).Trim() <> Header Then Return Nothing
            For I = 1 To Lines.Length - 1
                If Lines(I).Trim() <> String.Empty Then
                    Fields = Lines(I).Split(","c)
                    If Fields.Length <> FieldCount + 1 Then Return Nothing
                    ReDim Values(FieldCount - 1)
                    For J = 0 To FieldCount - 1
                        Values(J) = Double.Parse(Fields(J + 1).Trim(), CultureInfo.InvariantCulture)
                    Next
                    Limits(Fields(0).Trim()) = Values
                End If
            Next
        Catch ex As Exception
            Return Nothing
        End Try
        For Each Direction As String In Directions
            If Not Limits.ContainsKey(Direction) Then Return Nothing
        Next
        Return Limits
    End Function

    ''' <summary>
    ''' The indices of SelectedIndex that name one of RowCount rows; SelectedIndex may be Nothing.
    ''' </summary>
    Friend Function ValidIndices(ByVal SelectedIndex() As Integer, ByVal RowCount As Integer) As ArrayList
        Dim Indices As New ArrayList
        If Not SelectedIndex Is Nothing Then
            For Each Index As Integer In SelectedIndex
                If Index >= 0 And Index < RowCount Then Indices.Add(Index)
            Next
        End If
        Return Indices
    End Function

    ''' <summary>
    ''' The verdict of one checked value.
    ''' </summary>
    Friend Function Verdict(ByVal Passed As Boolean) As String
        If Passed Then Return "PASS"
        Return "FAIL"
    End Function

    ''' <summary>
    ''' Asks for a file in ExportDirectory and writes the title, the limit file and the table
    ''' there as tab-separated text: a line of column names, then one line per row. On success
    ''' ExportDirectory becomes the folder of the chosen file.
    ''' </summary>
    Friend Sub ExportTable(ByVal Dialog As SaveFileDialog, ByVal Title As String, ByVal LimitFile As String, _
                           ByVal Table As DataTable, ByRef ExportDirectory As String)
        Dim Writer As StreamWriter
        Dim Values As New ArrayList

        With Dialog
            .Title = "Export " & Title
            .FileName = Title.Replace(" ", String.Empty)
            .Filter = "Tab Separated Text File (*.txt)|*.txt"
            .InitialDirectory = ExportDirectory
            If .ShowDialog() <> DialogResult.OK Then Return
            Try
                Writer = New StreamWriter(.FileName, False)
                Try
                    Writer.WriteLine(Title)
                    Writer.WriteLine("Limit File" & vbTab & LimitFile)
                    For Each Column As DataColumn In Table.Columns
                        Values.Add(Column.ColumnName)
                    Next
                    Writer.WriteLine(String.Join(vbTab, CType(Values.ToArray(GetType(String)), String())))
                    For Each Row As DataRow In Table.Rows
                        Values.Clear()
                        For Each Item As Object In Row.ItemArray
                            Values.Add(Item.ToString())
                        Next
                        Writer.WriteLine(String.Join(vbTab, CType(Values.ToArray(GetType(String)), String())))
                    Next
                Finally
                    Writer.Close()
                End Try
                ExportDirectory = Path.GetDirectoryName(.FileName)
            Catch ex As Exception
                MessageBox.Show("Error while writing the export file." & vbCrLf & ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End With
    End Sub

    ''' <summary>
    ''' The lines that head a report: the limit file, then the operator, the device under test and
    ''' the comment as the Include flags say.
    ''' </summary>
    Friend Function Heading(ByVal LimitFile As String, ByVal IncludeOperator As Boolean, ByVal OperatorName As String, _
                            ByVal IncludeDUT As Boolean, ByVal TestObject As Form1.ObjectDescription, _
                            ByVal IncludeComment As Boolean, ByVal CommentText As String) As ArrayList
        Dim Lines As New ArrayList
        Lines.Add("Limit File: " & LimitFile)
        If IncludeOperator Then Lines.Add("Operator: " & OperatorName)
        If IncludeDUT Then
            Lines.Add("Device: " & TestObject.Name & "    Type: " & TestObject.Type & _
                      "    Manufacturer: " & TestObject.Manufacturer & "    Serial: " & TestObject.Serial)
        End If
        If IncludeComment Then Lines.Add("Comment: " & CommentText)
        Return Lines
    End Function

    ''' <summary>
    ''' Draws one report page into Bounds and returns whether rows remain for another page. Row is
    ''' -1 on the first page, which starts with the title and the Heading lines; then it is the
    ''' next table row to draw. Each row takes a line of the Columns under their Captions and,
    ''' when Details is given, a second line of "caption: value" pairs of the Details columns.
    ''' </summary>
    Friend Function DrawPage(ByVal Graphics As Graphics, ByVal Bounds As Rectangle, ByVal Title As String, ByVal Heading As ArrayList, _
                             ByVal Table As DataTable, ByVal Columns() As String, ByVal Captions() As String, _
                             ByVal Details() As String, ByRef Row As Integer) As Boolean
        Dim TextFont As New Font("Arial", 8)
        Dim BoldFont As New Font("Arial", 8, FontStyle.Bold)
        Dim LineHeight As Single = TextFont.GetHeight(Graphics)
        Dim Width As Single = Bounds.Width / Columns.Length
        Dim Y As Single = Bounds.Top
        ' A cell too narrow for its text ends in "..." instead of wrapping into the next line.
        Dim Cell As New StringFormat(StringFormatFlags.NoWrap)
        Cell.Trimming = StringTrimming.EllipsisCharacter
        Dim I As Integer
        Dim Text As String

        If Row < 0 Then
            Dim TitleFont As New Font("Arial", 14, FontStyle.Bold)
            Graphics.DrawString(Title, TitleFont, Brushes.Black, Bounds.Left, Y)
            Y += TitleFont.GetHeight(Graphics) + LineHeight
            For Each Line As String In Heading
                Dim Size As SizeF = Graphics.MeasureString(Line, TextFont, Bounds.Width)
                Graphics.DrawString(Line, TextFont, Brushes.Black, New RectangleF(Bounds.Left, Y, Bounds.Width, Size.Height))
                Y += Size.Height
            Next
            Y += LineHeight
            Row = 0
        End If

        For I = 0 To Columns.Length - 1
            Graphics.DrawString(Captions(I), BoldFont, Brushes.Black, New RectangleF(Bounds.Left + I * Width, Y, Width, LineHeight), Cell)
        Next
        Y += LineHeight
        Graphics.DrawLine(Pens.Black, Bounds.Left, Y, Bounds.Right, Y)

        While Row < Table.Rows.Count
            If Y + LineHeight * (If(Details Is Nothing, 1, 2) + 0.5) > Bounds.Bottom Then Return True
            Y += LineHeight * 0.5
            For I = 0 To Columns.Length - 1
                Graphics.DrawString(CellText(Table.Rows(Row)(Columns(I))), TextFont, Brushes.Black, New RectangleF(Bounds.Left + I * Width, Y, Width, LineHeight), Cell)
            Next
            Y += LineHeight
            If Not Details Is Nothing Then
                Text = String.Empty
                For Each Name As String In Details
                    Text &= Name & ": " & CellText(Table.Rows(Row)(Name)) & "    "
                Next
                Graphics.DrawString(Text, TextFont, Brushes.Black, New RectangleF(Bounds.Left + Width, Y, Bounds.Width - Width, LineHeight))
                Y += LineHeight
            End If
            Row += 1
        End While
        Return False
    End Function

    ''' <summary>Numbers with at most three decimals (e.g. 123.4567 as "123.457"), the rest as text.</summary>
    Private Function CellText(ByVal Value As Object) As String
        If TypeOf Value Is Double Then Return CDbl(Value).ToString("0.###")
        Return Value.ToString()
    End Function

End Module
