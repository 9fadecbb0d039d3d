' Sets up the main form at startup and shuts it down, keeps the working directory in step with the
' program's Files folder, and loads or enters calibration values stored in .ccl text files.
' Form1_Load refuses a second instance, then fills or checks the working directory: a missing
' Version.Inf or one with a different version triggers an update prompt. It then binds the grids,
' reads the firmware version and the clipboard profile from the analyzer, and Form1_Closing writes
' that profile back and saves settings. Every file helper here uses VB file number 4, so only one
' of them may have a file open at a time. The calibration routines share OpenFileDialog1,
' SaveFileDialog1 and the last used folder in CalibDir.
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Drawing.Drawing2D

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Writes the header "I/O Curve" and "X,Y", then one line per index of XValues with both
    ''' numbers rounded to at most three decimals in invariant culture, so 1.23456 becomes "1.235"
    ''' with a point whatever the locale. YValues must be at least as long as XValues; any exception
    ''' is swallowed, and lines already written stay in the file.
    ''' </summary>
    Private Sub StoreCurve(ByVal FileName As String, ByVal XValues() As Double, ByVal YValues() As Double)
        Dim I As Integer

        Try
            If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
            ' File number 4 is the one shared by every file helper in this form.
            FileOpen(4, FileName, OpenMode.Output)
            PrintLine(4, "I/O Curve")
            PrintLine(4, "X,Y")
            For I = 0 To XValues.Length - 1
                PrintLine(4, XValues(I).ToString("0.###", Globalization.CultureInfo.InvariantCulture) + "," + YValues(I).ToString("0.###", Globalization.CultureInfo.InvariantCulture))
            Next I
            FileClose(4)
        Catch ex As Exception
            ' Closing in the catch frees number 4 after a failed write so the next helper can open
            ' it again.
            FileClose(4)
        End Try
    End Sub
    ''' <summary>
    ''' Returns NaN unless the file exists, its first line is "UPV_1GA50_CAL" and its second line
    ''' equals CalType exactly. The third line is parsed with Val, which reads leading digits with a
    ''' point as separator, so "0.245" gives 0.245 and non-numeric text gives 0. Callers use IsNaN
    ''' to decide whether to accept the result. A missing file yields NaN without any message.
    ''' </summary>
    Private Function LoadCalFile(ByVal FileName As String, ByVal CalType As String, _
            ByRef FilterFile As String) As Double
        Dim FileLine As String

        LoadCalFile = Double.NaN
        Try
            If IO.File.Exists(FileName) Then
                FileOpen(4, FileName, OpenMode.Input)
                ' Each LineInput consumes one line, so the signature, type, value and filter lines
                ' must appear in exactly this order.
                If LineInput(4) = "UPV_1GA50_CAL" Then
                    If LineInput(4) = CalType Then
                        FileLine = LineInput(4)
                        LoadCalFile = Val(FileLine)

                        If CalType = "mobile_in" Or CalType = "mobile_out" Then
                            ' Only the mobile types carry a fourth line, returned through
                            ' FilterFile; other types leave FilterFile untouched. If that line is
                            ' missing, LineInput throws, and the value already assigned above is
                            ' still returned.
                            FilterFile = LineInput(4)
                        End If
                    Else
                        MessageBox.Show("This file does not match the type of calibration value.", "Input and Output Calibration for PESQ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    MessageBox.Show("This file is not a valid calibration file.", "Input and Output Calibration for PESQ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                FileClose(4)
            End If
        Catch ex As Exception
            FileClose(4)
        End Try
    End Function
    ''' <summary>
    ''' Returns the second line of Version.Inf when the first line is the "UPV_1GA62_VER" signature,
    ''' otherwise an empty string, which Form1_Load treats as an outdated working directory.
    ''' </summary>
    Private Function ReadVersionFile() As [String]
        Dim Version As String = String.Empty

        Try
            If IO.File.Exists(WorkingDir & IO.Path.DirectorySeparatorChar & "Version.Inf") Then
                FileOpen(4, WorkingDir & IO.Path.DirectorySeparatorChar & "Version.Inf", OpenMode.Input)
                If LineInput(4) = "UPV_1GA62_VER" Then Version = LineInput(4)
                FileClose(4)
            End If
        Catch ex As Exception
            FileClose(4)
            MessageBox.Show("Error while reading version file.", "Input and Output Calibration for PESQ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return Version
    End Function
    ''' <summary>
    ''' Writes the signature and the current Version as the two lines ReadVersionFile expects, so
    ''' the next start takes the working directory as current and skips the update prompt.
    ''' </summary>
    Private Sub WriteVersionFile()
        Try
            If IO.File.Exists(WorkingDir & IO.Path.DirectorySeparatorChar & "Version.Inf") Then
                IO.File.Delete(WorkingDir & IO.Path.DirectorySeparatorChar & "Version.Inf")
            End If

            FileOpen(4, WorkingDir & IO.Path.DirectorySeparatorChar & "Version.Inf", OpenMode.Output)

            PrintLine(4, "UPV_1GA62_VER")
            PrintLine(4, Version)

            FileClose(4)
        Catch ex As Exception
            FileClose(4)
            MessageBox.Show("Error while writing version file.", "Input and Output Calibration for PESQ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Pairs each file in ProgramDir\Files with the file of the same name in WorkingDir, and treats
    ''' a difference in size or in last write time as a change; files present in only one folder are
    ''' ignored. For each change a RepairFile dialog asks what to do. Yes restores that file, and
    ''' Yes with ApplyToAll copies every file from Files and stops. No with ApplyToAll stops the
    ''' check for all remaining files.
    ''' </summary>
    Private Sub CheckFileIntegrity()
        Dim FileInfo As System.IO.FileInfo
        Dim CurrentFileInfo As System.IO.FileInfo
        Dim FileInfos() As System.IO.FileInfo
        Dim CurrentFileInfos() As System.IO.FileInfo
        Dim ProjectDir As New System.IO.DirectoryInfo(ProgramDir & IO.Path.DirectorySeparatorChar & "Files")
        Dim CurrentDir As New System.IO.DirectoryInfo(WorkingDir)
        Dim BaseFile As String
        Dim File As String
        Dim Index As Integer
        Dim Files() As String
        Dim RepairDlg As RepairFile

        FileInfos = ProjectDir.GetFiles()
        CurrentFileInfos = CurrentDir.GetFiles()

        For Each FileInfo In FileInfos
            For Each CurrentFileInfo In CurrentFileInfos
                If FileInfo.Name = CurrentFileInfo.Name Then
                    If CurrentFileInfo.Length <> FileInfo.Length Or System.DateTime.Compare(CurrentFileInfo.LastWriteTime, FileInfo.LastWriteTime) <> 0 Then
                        RepairDlg = New RepairFile()
                        RepairDlg.FileName = FileInfo.Name
                        If RepairDlg.ShowDialog() = DialogResult.Yes Then
                            If RepairDlg.ApplyToAll Then
                                Files = System.IO.Directory.GetFiles(ProgramDir & IO.Path.DirectorySeparatorChar & "Files")
                                For Index = 0 To Files.Length - 1
                                    BaseFile = Files(Index)
                                    ' The destination is the text after the source path's last
                                    ' separator joined to WorkingDir, so Files/x.ccl becomes
                                    ' WorkingDir/x.ccl; copying with True overwrites the existing
                                    ' working copy.
                                    File = WorkingDir & IO.Path.DirectorySeparatorChar & BaseFile.Substring(BaseFile.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                                    System.IO.File.Copy(BaseFile, File, True)
                                Next Index
                                Exit Sub
                            Else
                                ' Only the file named in the dialog is restored, and the loops
                                ' then move on to the next pair.
                                System.IO.File.Copy(ProgramDir & IO.Path.DirectorySeparatorChar & "Files" & IO.Path.DirectorySeparatorChar & FileInfo.Name, WorkingDir & IO.Path.DirectorySeparatorChar & CurrentFileInfo.Name, True)
                            End If
                        Else
                            If RepairDlg.ApplyToAll Then
                                Exit Sub
                            End If
                        End If
                        RepairDlg = Nothing
                    End If
                End If
            Next CurrentFileInfo
        Next FileInfo
    End Sub
    ''' <summary>
    ''' Runs in a fixed order: instance check, tab order, working-directory setup, settings, grid
    ''' bindings, analyzer queries, then the firmware-dependent gain options.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim File As String
        Dim BaseFile As String
        Dim ProcInst() As Process
        Dim ShowUpgrade As Boolean = True
        Dim IsUpgrade As Boolean = False
        Dim Files() As String
        Dim FirmwareVersion As Integer

        Try
            ' The list includes this process itself, so a count above one means another copy is
            ' running. Errors while listing processes are ignored and startup continues.
            ProcInst = System.Diagnostics.Process.GetProcessesByName("1GA62")
            If ProcInst.Length > 1 Then
                MessageBox.Show("Another instance of 1GA62.exe is already running." & vbCrLf & "Cannot run two instances of 1GA62.exe", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' The flag tells Form1_Closing to skip restoring the clipboard profile and saving
                ' settings; OldClipboardProfile has not been read yet at this point.
                CloseImmediately = True
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
        End Try

        PreviousTabPage = TabPage1
        SortTabs()
        ' ProgramDir must be set here, before any path below is built from it, including the paths
        ' inside CheckFileIntegrity.
        ProgramDir = ApplicationFolder()
        ' Three cases. With no working directory, all files are copied and the version is stamped.
        ' A version that is missing or different leads to the update prompt. A matching version
        ' leads to CheckFileIntegrity.
        If Not System.IO.Directory.Exists(WorkingDir) Then
            System.IO.Directory.CreateDirectory(WorkingDir)
            Files = System.IO.Directory.GetFiles(ProgramDir & IO.Path.DirectorySeparatorChar & "Files")

            For Each BaseFile In Files
                File = WorkingDir & IO.Path.DirectorySeparatorChar & BaseFile.Substring(BaseFile.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                ' The directory was just created, so copying without overwrite cannot collide with
                ' existing files.
                System.IO.File.Copy(BaseFile, File)
            Next BaseFile
            WriteVersionFile()
        Else
            If IO.File.Exists(WorkingDir & IO.Path.DirectorySeparatorChar & "Version.Inf") Then
                If ReadVersionFile() = Version Then ShowUpgrade = False
            End If
            If ShowUpgrade = True Then
                If MessageBox.Show("Old version of working directory detected. Do you want to update (recommended)?", _
                        "Input and Output Calibration for PESQ", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Files = System.IO.Directory.GetFiles(ProgramDir & IO.Path.DirectorySeparatorChar & "Files")
                    For Each BaseFile In Files
                        File = WorkingDir & IO.Path.DirectorySeparatorChar & BaseFile.Substring(BaseFile.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                        ' Yes overwrites every working copy with the program's file and restamps
                        ' the version.
                        System.IO.File.Copy(BaseFile, File, True)
                    Next BaseFile
                    WriteVersionFile()
                Else
                    ' No adds only the files the working directory lacks and leaves Version.Inf as
                    ' it is, so the same question appears on the next start.
                    Files = System.IO.Directory.GetFiles(ProgramDir & IO.Path.DirectorySeparatorChar & "Files")
                    For Each BaseFile In Files
                        File = WorkingDir & IO.Path.DirectorySeparatorChar & BaseFile.Substring(BaseFile.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                        If Not System.IO.File.Exists(File) Then
                            System.IO.File.Copy(BaseFile, File)
                        End If
                    Next BaseFile
                End If
            Else
                CheckFileIntegrity()
            End If
        End If

        SpecialSpeedFactor(0) = 4
        SpecialSpeedFactor(1) = 8
        SpecialSpeedFactor(2) = 8

        LoadSettings()

        Calib.ResultTable = CType(XMLData.Tables("Result"), TableCollection.ResultDataTable)

        SignalDataView = XMLData.DefaultViewManager.CreateDataView(XMLData.Tables("Signal"))
        ' Sorting the view by the "No" column makes the grid show signals in that order whatever
        ' the row order in the table.
        SignalDataView.Sort = "No ASC"
        SignalDataGrid.DataSource = SignalDataView
        ResultsDataGrid.SetDataBinding(XMLData, "Statistics")
        ' Mono's DataGrid takes a current row only once it has a window handle, which the grid on
        ' the Results tab lacks until shown; reading Handle creates it, as the runs set that row.
        Dim ResultsGridHandle As IntPtr = ResultsDataGrid.Handle
        DelayResultDataGrid.SetDataBinding(XMLData, "DelayStatistics")
        ' Up is enabled only when the current row is not the first, and Down only when it is below
        ' the last index of SignalList; with three rows and index 2 selected, Down is disabled.
        UpButton.Enabled = SignalDataGrid.CurrentRowIndex > 0
        DownButton.Enabled = SignalDataGrid.CurrentRowIndex < SignalList.Rows.Count - 1

        ' Test the firmware capablilities of the instrument
        UPVRemote.InitiateUpx("localhost")
        ' The analyzer connection is opened only for these two queries and closed right after; the
        ' saved profile is what Form1_Closing writes back.
        FirmwareVersion = Calib.FirmwareVersion()
        ' Save and set clipboard profile
        OldClipboardProfile = UPVRemote.UPVQuery2("SYSTem:PROFile:CLIPboard?")
        UPVRemote.CloseUpx()
        ' End test

        If FirmwareVersion < 3003001 Then
            ' 3003001 is the integer compared for the firmware version 3.3.1 named in the message.
            ' Below it, auto gain is disabled, and if it was selected, Normalize once is selected
            ' instead so a disabled option does not stay active.
            MessageBox.Show("For analyzer function POLQA," & vbCrLf & "Firmware version 3.3.1. or higher" & vbCrLf & "is recommended.", "1GA62", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            If AutoGainRadioButton.Checked = True Then
                NormalizeOnceRadioButton.Checked = True
            End If
            AutoGainRadioButton.Enabled = False
        End If

        HasB2 = CheckOption("B2")

        MonitorControl = True
    End Sub
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' A second instance closed at load skips this, so it neither writes an unread profile to
        ' the analyzer nor overwrites the settings of the running instance.
        If CloseImmediately = False Then
            ' Reastore old clipboard profile
            UPVRemote.InitiateUpx("localhost")
            UPVRemote.UPVCommand2("SYSTem:PROFile:CLIPboard " & OldClipboardProfile)
            UPVRemote.CloseUpx()

            SaveSettings()
        End If
    End Sub
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Removes all nine pages and adds them back in a fixed order, which puts TabPage7 between
    ''' TabPage4 and TabPage5 whatever order the designer used. Removing first is needed because Add
    ''' always appends at the end.
    ''' </summary>
    Private Sub SortTabs()
        With TabControl1
            .TabPages.Remove(TabPage1)
            .TabPages.Remove(TabPage2)
            .TabPages.Remove(TabPage3)
            .TabPages.Remove(TabPage4)
            .TabPages.Remove(TabPage5)
            .TabPages.Remove(TabPage6)
            .TabPages.Remove(TabPage7)
            .TabPages.Remove(TabPage8)
            .TabPages.Remove(TabPage9)
            .TabPages.Add(TabPage1)
            .TabPages.Add(TabPage2)
            .TabPages.Add(TabPage3)
            .TabPages.Add(TabPage4)
            .TabPages.Add(TabPage7)
            .TabPages.Add(TabPage5)
            .TabPages.Add(TabPage6)
            .TabPages.Add(TabPage8)
            .TabPages.Add(TabPage9)
        End With
    End Sub
    ''' <summary>
    ''' Waits DelayTime milliseconds while pumping window messages, so other event handlers can run
    ''' during the wait. The Do…Loop While form runs DoEvents at least once, even for zero.
    ''' </summary>
    Private Sub Delay(ByVal DelayTime As Long)
        Dim StartTime As Long

        StartTime = Environment.TickCount
        Do
            Application.DoEvents()
        Loop While ((Environment.TickCount - StartTime) And &HFFFFFFFFL) <= DelayTime
    End Sub
    ''' <summary>
    ''' Starts the dialog at the current decoder file if it exists, otherwise in CalibDir. A file
    ''' accepted by LoadCalFile as "decoder" sets DecoderCalValue and shows it in all three decoder
    ''' boxes; a rejected file leaves the old value and boxes unchanged. The filter line is not used
    ''' for this type.
    ''' </summary>
    Private Sub DecoderCalBrowse()
        Dim FilterFile As String
        Dim Cal As Double

        Try
            With OpenFileDialog1
                If IO.File.Exists(Me.DecoderCalFileTextBox1.Text) Then
                    .FileName = Me.DecoderCalFileTextBox1.Text
                Else
                    .FileName = String.Empty
                    .InitialDirectory = CalibDir
                End If
                .Title = "Load Decoder Calibration"
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Cal = LoadCalFile(.FileName, "decoder", FilterFile)
                    If Not Double.IsNaN(Cal) Then
                        DecoderCalValue = Cal
                        Me.DecoderCalFileTextBox1.Text = .FileName
                        Me.DecoderCalFileTextBox2.Text = .FileName
                        Me.DecoderCalFileTextBox3.Text = .FileName
                        ' The stored value is shown multiplied by 1000 with "#.## mV", so 0.2456
                        ' displays as "245.6 mV" and zero shows only " mV".
                        DecoderCalValueTextBox1.Text = (1000.0 * DecoderCalValue).ToString("#.## mV")
                        DecoderCalValueTextBox2.Text = (1000.0 * DecoderCalValue).ToString("#.## mV")
                        DecoderCalValueTextBox3.Text = (1000.0 * DecoderCalValue).ToString("#.## mV")
                    End If

                    ' Save last selection of calibration values path
                    CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("Decoder calibration could not be loaded.", "Browse Decoder Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' The dialog takes millivolts, and the value is stored divided by 1000, so 245 is kept as
    ''' 0.245. Saving is offered afterwards; if the user cancels, the file boxes are cleared because
    ''' the value no longer comes from any file.
    ''' </summary>
    Private Sub DecoderCalEnter()
        Dim ValueEntry As ValueEntry

        ValueEntry = New ValueEntry()
        ValueEntry.HeadingText = "FS Peak Decoder Output (mV)"
        If ValueEntry.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DecoderCalValue = ValueEntry.Value / 1000.0
            DecoderCalValueTextBox1.Text = (1000.0 * DecoderCalValue).ToString("#.## mV")
            DecoderCalValueTextBox2.Text = (1000.0 * DecoderCalValue).ToString("#.## mV")
            DecoderCalValueTextBox3.Text = (1000.0 * DecoderCalValue).ToString("#.## mV")

            With SaveFileDialog1
                .Title = "Save Decoder Calibration"
                .InitialDirectory = CalibDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    StoreCalFile(.FileName, DecoderCalValue, "decoder")
                    DecoderCalFileTextBox1.Text = .FileName
                    DecoderCalFileTextBox2.Text = .FileName
                    DecoderCalFileTextBox3.Text = .FileName

                    ' Save last selection of calibration values path
                    CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                Else
                    DecoderCalFileTextBox1.Text = ""
                    DecoderCalFileTextBox2.Text = ""
                    DecoderCalFileTextBox3.Text = ""
                End If
            End With
        End If

        ValueEntry = Nothing
    End Sub
    ''' <summary>
    ''' Same flow as DecoderCalBrowse with type "encoder", updating two file boxes and two value
    ''' boxes instead of three.
    ''' </summary>
    Private Sub EncoderCalBrowse()
        Dim FilterFile As String
        Dim Cal As Double

        Try
            With OpenFileDialog1
                If IO.File.Exists(Me.EncoderCalFileTextBox1.Text) Then
                    .FileName = Me.EncoderCalFileTextBox1.Text
                Else
                    .FileName = String.Empty
                    .InitialDirectory = CalibDir
                End If
                .Title = "Load Encoder Calibration"
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Cal = LoadCalFile(.FileName, "encoder", FilterFile)
                    If Not Double.IsNaN(Cal) Then
                        EncoderCalValue = Cal
                        EncoderCalFileTextBox1.Text = .FileName
                        EncoderCalFileTextBox2.Text = .FileName
                        EncoderCalValueTextBox1.Text = (1000.0 * EncoderCalValue).ToString("#.## mV")
                        EncoderCalValueTextBox2.Text = (1000.0 * EncoderCalValue).ToString("#.## mV")
                    End If

                    ' Save last selection of calibration values path
                    CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("Encoder calibration could not be loaded.", "Browse Encoder Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as DecoderCalEnter for the encoder value: millivolts in, value divided by 1000,
    ''' optional save, cleared file boxes on cancel.
    ''' </summary>
    Private Sub EncoderCalEnter()
        Dim ValueEntry As ValueEntry

        ValueEntry = New ValueEntry()
        ValueEntry.HeadingText = "FS Peak Encoder Input (mV)"
        If ValueEntry.ShowDialog() = Windows.Forms.DialogResult.OK Then
            EncoderCalValue = ValueEntry.Value / 1000.0
            EncoderCalValueTextBox1.Text = (1000.0 * EncoderCalValue).ToString("#.## mV")
            EncoderCalValueTextBox2.Text = (1000.0 * EncoderCalValue).ToString("#.## mV")

            With SaveFileDialog1
                .Title = "Save Encoder Calibration"
                .InitialDirectory = CalibDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    StoreCalFile(.FileName, EncoderCalValue, "encoder")
                    EncoderCalFileTextBox1.Text = .FileName
                    EncoderCalFileTextBox2.Text = .FileName

                    ' Save last selection of calibration values path
                    CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                Else
                    EncoderCalFileTextBox1.Text = ""
                    EncoderCalFileTextBox2.Text = ""
                End If
            End With
        End If

        ValueEntry = Nothing
    End Sub
    ''' <summary>
    ''' Same flow as the other browse routines with type "mobile_in". In addition, the file's fourth
    ''' line becomes MobileInCalFilter, but only when the value is accepted.
    ''' </summary>
    Private Sub MobileInCalBrowse()
        Dim Filter As String
        Dim Cal As Double

        Try
            With OpenFileDialog1
                If IO.File.Exists(Me.MobileInCalFileTextBox1.Text) Then
                    .FileName = Me.MobileInCalFileTextBox1.Text
                Else
                    .FileName = String.Empty
                    .InitialDirectory = CalibDir
                End If
                .Title = "Load Mobile Input Calibration"
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Cal = LoadCalFile(.FileName, "mobile_in", Filter)
                    If Not Double.IsNaN(Cal) Then
                        MobileInCalValue = Cal
                        Me.MobileInCalFileTextBox1.Text = .FileName
                        Me.MobileInCalFileTextBox2.Text = .FileName
                        MobileInCalValueTextBox1.Text = (1000.0 * MobileInCalValue).ToString("#.## mV")
                        MobileInCalValueTextBox2.Text = (1000.0 * MobileInCalValue).ToString("#.## mV")
                        MobileInCalFilter = Filter
                    End If

                    ' Save last selection of calibration values path
                    CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("Mobile input calibration could not be loaded.", "Browse Mobile Input Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as DecoderCalEnter for the mobile input value, but a hand-entered value carries no
    ''' filter.
    ''' </summary>
    Private Sub MobileInCalEnter()
        Dim ValueEntry As ValueEntry

        ValueEntry = New ValueEntry()
        ValueEntry.HeadingText = "FS Peak Mobile Input (mV)"
        If ValueEntry.ShowDialog() = Windows.Forms.DialogResult.OK Then
            MobileInCalValue = ValueEntry.Value / 1000.0
            MobileInCalValueTextBox1.Text = (1000.0 * MobileInCalValue).ToString("#.## mV")
            MobileInCalValueTextBox2.Text = (1000.0 * MobileInCalValue).ToString("#.## mV")

            With SaveFileDialog1
                .Title = "Save Mobile Input Calibration"
                .InitialDirectory = CalibDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The file is stored with an empty filter and MobileInCalFilter is cleared, so
                    ' the saved file and the current state agree. The cancel branch clears the
                    ' filter as well.
                    StoreCalFile(.FileName, MobileInCalValue, "mobile_in", String.Empty)
                    MobileInCalFileTextBox1.Text = .FileName
                    MobileInCalFileTextBox2.Text = .FileName
                    MobileInCalFilter = ""

                    ' Save last selection of calibration values path
                    CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                Else
                    MobileInCalFileTextBox1.Text = ""
                    MobileInCalFileTextBox2.Text = ""
                    MobileInCalFilter = ""
                End If
            End With
        End If

        ValueEntry = Nothing
    End Sub
    ''' <summary>
    ''' Mirror of MobileInCalBrowse for type "mobile_out". A rejected file keeps the previous value
    ''' and MobileOutCalFilter, while CalibDir still moves to the chosen folder.
    ''' </summary>
    Private Sub MobileOutCalBrowse()
        Dim Filter As String
        Dim Cal As Double

        Try
            With OpenFileDialog1
                If IO.File.Exists(Me.MobileOutCalFileTextBox1.Text) Then
                    .FileName = Me.MobileOutCalFileTextBox1.Text
                Else
                    .FileName = String.Empty
                    .InitialDirectory = CalibDir
                End If
                .Title = "Load Mobile Output Calibration"
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Cal = LoadCalFile(.FileName, "mobile_out", Filter)

                    If Not Double.IsNaN(Cal) Then
                        MobileOutCalValue = Cal
                        Me.MobileOutCalFileTextBox1.Text = .FileName
                        Me.MobileOutCalFileTextBox2.Text = .FileName
                        MobileOutCalValueTextBox1.Text = (1000.0 * MobileOutCalValue).ToString("#.## mV")
                        MobileOutCalValueTextBox2.Text = (1000.0 * MobileOutCalValue).ToString("#.## mV")
                        MobileOutCalFilter = Filter
                    End If

                    ' Save last selection of calibration values path
                    CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("Mobile output calibration could not be loaded.", "Browse Mobile Output Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
