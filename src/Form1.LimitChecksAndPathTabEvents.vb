' Handles the main form's link to the audio analyzer through UPVRemote, and many controls on its
' tabs. UPVQuery and UPVCommand wrap the command and query calls. On a remote error they show a
' dialog and can raise the shared Abort flag, which SetUPVMonitor and CheckOption run through. The
' six limit-check helpers turn the current row, all rows or the ticked rows of the Statistics or
' DelayStatistics tables in XMLData into index arrays. They pass these, with the form's report
' settings, to a modal dialog and read back the limit file and export folder for the next call.
' The event handlers mostly forward to the form's browse, calibration and setup methods, pick
' schematic or instruction files by the tab's radio choice, and keep duplicated controls on
' several tabs in step.
#Region " Imports "

Imports System.IO
Imports System.Xml.XPath
Imports System.Xml.Serialization

#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Methods "

    ''' <summary>
    ''' Sends a query through UPVRemote and returns its reply text. The reply is returned whether or
    ''' not the remote layer flagged an error, so the caller sees a failure only through Abort, and
    ''' only when the user picks Abort in the dialog.
    ''' </summary>
    Private Function UPVQuery(ByVal Command As String) As String
        Dim Result As String = UPVRemote.UPVQuery2(Command)
        ' DoEvents lets the form repaint and handle input between remote calls, so other event
        ' handlers can run before UPVError is read.
        Application.DoEvents()
        If UPVRemote.UPVError Then
            ' A new dialog is made for each error, showing the failed command next to the error
            ' string, so repeated failures show one dialog after another.
            Dim ErrorMessage As UPVErrorMessage = New UPVErrorMessage()
            ErrorMessage.CommandText = Command
            ErrorMessage.MessageText = UPVRemote.UPVErrorString
            ' Only an Abort answer sets the shared flag; any other answer just closes the dialog.
            ' Abort is never cleared here, so it stays True until other code resets it.
            If ErrorMessage.ShowDialog() = DialogResult.Abort Then
                Abort = True
            End If
            ErrorMessage = Nothing
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Sends one command to the analyzer and shows an error dialog when the remote call reports an
    ''' error; the twin of UPVQuery. An Abort answer sets Abort.
    ''' </summary>
    Private Sub UPVCommand(ByVal Command As String)
        UPVRemote.UPVCommand2(Command)
        Application.DoEvents()
        If UPVRemote.UPVError Then
            Dim ErrorMessage As UPVErrorMessage = New UPVErrorMessage()
            ErrorMessage.CommandText = Command
            ErrorMessage.MessageText = UPVRemote.UPVErrorString
            If ErrorMessage.ShowDialog() = DialogResult.Abort Then
                Abort = True
            End If
            ErrorMessage = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Sends the Monitor tab's state to the analyzer in the session that is already open: monitor
    ''' on or off, the source, the outputs used and their gain. Loading a setup overwrites the
    ''' analyzer's monitor settings, so the loaders call this afterwards when Keep Monitor is ticked.
    ''' </summary>
    Private Sub SetUPVMonitor()
        ' The six settings go out as separate commands in this fixed order. An error on one shows
        ' the dialog but does not stop the rest, because Abort is not checked between them.
        UPVCommand("SYSTem:MONitor:STATe " & IIf(MonitorOnRadioButton.Checked, "ON", "OFF"))
        ' GeneratorRadioButton selects GEN; any other source choice sends ANLR.
        UPVCommand("SYSTem:MONitor:SOURce " & IIf(GeneratorRadioButton.Checked, "GEN", "ANLR"))
        UPVCommand("SYSTem:MONitor:SPEaker " & IIf(SpeakerCheckBox.Checked, "ON", "OFF"))
        UPVCommand("SYSTem:MONitor:HEADphones " & IIf(HeadphonesCheckBox.Checked, "ON", "OFF"))
        UPVCommand("SYSTem:MONitor:AUXout " & IIf(AnlgAuxOutCheckBox.Checked, "ON", "OFF"))
        ' The track bar's whole-number value goes into the text as is, so a value of -12 sends
        ' "SYSTem:MONitor:GAIN -12 DB".
        UPVCommand("SYSTem:MONitor:GAIN " & VolumeTrackBar.Value & " DB")
    End Sub

    ''' <summary>
    ''' Empties DelayResultTextBox and SNTextBox together, so the two boxes never show results from
    ''' different runs.
    ''' </summary>
    Private Sub ClearDelayResults()
        DelayResultTextBox.Clear()
        SNTextBox.Clear()
    End Sub


    ''' <summary>
    ''' Switches the four group boxes of the Monitor tab together. Disabling a group box also
    ''' disables every control inside it, so the radio buttons, check boxes and track bar follow.
    ''' </summary>
    Private Sub EnableMonitorControl(ByVal Enabled As Boolean)

        SourceGroupBox.Enabled = Enabled
        OutputGroupBox.Enabled = Enabled
        MonitorStateGroupBox.Enabled = Enabled
        VolumeGroupBox.Enabled = Enabled

    End Sub

    ''' <summary>
    ''' Runs the MOS limit check for the single row that is current in ResultsDataGrid; for example,
    ''' the array is {4} when the fifth row is current.
    ''' </summary>
    Private Sub CheckMarkedMOSResult()
        Dim MarkedIdx(0) As Integer

        MarkedIdx(0) = ResultsDataGrid.CurrentRowIndex
        Dim MOSLimitCheck As MOSLimitCheck = New MOSLimitCheck()
        MOSLimitCheck.IncludeComment = IncludeCommentCheckBox.Checked
        MOSLimitCheck.CommentText = CommentText
        MOSLimitCheck.IncludeDetails = IncludeDetailsCheckBox.Checked
        MOSLimitCheck.IncludeDUT = IncludeDUTCheckBox.Checked
        MOSLimitCheck.TestObject = TestObject
        MOSLimitCheck.IncludeOperator = IncludeOperatorCheckBox.Checked
        MOSLimitCheck.OperatorName = OperatorName
        MOSLimitCheck.Preview = PreviewCheckBox.Checked
        MOSLimitCheck.MOSLimitFile = MOSLimitFile
        MOSLimitCheck.XMLData = XMLData
        MOSLimitCheck.SelectedIndex = MarkedIdx
        MOSLimitCheck.ExportDirectory = ExportDir
        ' ShowDialog blocks until the dialog closes. The limit file and export folder are then
        ' read back, so a choice made in the dialog becomes the starting value for the next check.
        MOSLimitCheck.ShowDialog()
        MOSLimitFile = MOSLimitCheck.MOSLimitFile
        ExportDir = MOSLimitCheck.ExportDirectory
        ' A form shown with ShowDialog is hidden, not disposed, when it closes. It is therefore
        ' disposed here, after its properties have been read.
        MOSLimitCheck.Dispose()
        MOSLimitCheck = Nothing

    End Sub

    ''' <summary>
    ''' Builds an index list that covers every row of the Statistics table and hands it to the same
    ''' dialog as the single-row check. With 3 rows the array is {0, 1, 2}.
    ''' </summary>
    Private Sub CheckAllMOSResults()
        Dim J As Integer
        ' A VB array declaration gives the last index, not the length, hence Count - 1. With no
        ' rows the bound is -1 and the array is empty.
        Dim AllIdx(XMLData.Tables("Statistics").Rows.Count - 1) As Integer


        For J = 0 To AllIdx.Length - 1
            AllIdx(J) = J
        Next

        Dim MOSLimitCheck As MOSLimitCheck = New MOSLimitCheck()
        MOSLimitCheck.IncludeComment = IncludeCommentCheckBox.Checked
        MOSLimitCheck.CommentText = CommentText
        MOSLimitCheck.IncludeDetails = IncludeDetailsCheckBox.Checked
        MOSLimitCheck.IncludeDUT = IncludeDUTCheckBox.Checked
        MOSLimitCheck.TestObject = TestObject
        MOSLimitCheck.IncludeOperator = IncludeOperatorCheckBox.Checked
        MOSLimitCheck.OperatorName = OperatorName
        MOSLimitCheck.Preview = PreviewCheckBox.Checked
        MOSLimitCheck.MOSLimitFile = MOSLimitFile
        MOSLimitCheck.XMLData = XMLData
        MOSLimitCheck.SelectedIndex = AllIdx
        MOSLimitCheck.ExportDirectory = ExportDir

        MOSLimitCheck.ShowDialog()
        MOSLimitFile = MOSLimitCheck.MOSLimitFile
        ExportDir = MOSLimitCheck.ExportDirectory
        MOSLimitCheck.Dispose()
        MOSLimitCheck = Nothing

    End Sub

    ''' <summary>
    ''' Collects the indexes of Statistics rows whose Select column is True. Rows where Select is
    ''' DBNull are skipped rather than converted.
    ''' </summary>
    Private Sub CheckSelectedMOSResults()
        Dim J As Integer
        Dim SelIdx() As Integer

        For J = 0 To XMLData.Tables("Statistics").Rows.Count - 1
            If Not IsDBNull(XMLData.Tables("Statistics").Rows(J)("Select")) AndAlso CType(XMLData.Tables("Statistics").Rows(J)("Select"), Boolean) Then
                If SelIdx Is Nothing Then
                    ReDim SelIdx(0)
                Else
                    ' ReDim Preserve with upper bound Length grows the array by one element and
                    ' keeps the earlier entries; the new slot is at Length - 1. Example: ticks on
                    ' rows 1 and 3 of five give {1} after row 1 and {1, 3} after row 3.
                    ReDim Preserve SelIdx(SelIdx.Length)
                End If
                SelIdx(SelIdx.Length - 1) = J
            End If
        Next

        Dim MOSLimitCheck As MOSLimitCheck = New MOSLimitCheck()
        MOSLimitCheck.IncludeComment = IncludeCommentCheckBox.Checked
        MOSLimitCheck.CommentText = CommentText
        MOSLimitCheck.IncludeDetails = IncludeDetailsCheckBox.Checked
        MOSLimitCheck.IncludeDUT = IncludeDUTCheckBox.Checked
        MOSLimitCheck.TestObject = TestObject
        MOSLimitCheck.IncludeOperator = IncludeOperatorCheckBox.Checked
        MOSLimitCheck.OperatorName = OperatorName
        MOSLimitCheck.Preview = PreviewCheckBox.Checked
        MOSLimitCheck.MOSLimitFile = MOSLimitFile
        MOSLimitCheck.XMLData = XMLData
        ' When no row is ticked, SelIdx is still Nothing here and reaches the dialog as Nothing.
        MOSLimitCheck.SelectedIndex = SelIdx
        MOSLimitCheck.ExportDirectory = ExportDir
        MOSLimitCheck.ShowDialog()
        MOSLimitFile = MOSLimitCheck.MOSLimitFile
        ExportDir = MOSLimitCheck.ExportDirectory
        MOSLimitCheck.Dispose()
        MOSLimitCheck = Nothing

    End Sub

    ''' <summary>
    ''' Delay counterpart of CheckMarkedMOSResult. It uses the current row of DelayResultDataGrid,
    ''' the DelayLimitCheck dialog and the delay limit file; ExportDir is shared with the MOS
    ''' checks.
    ''' </summary>
    Private Sub CheckMarkedDelayResult()
        Dim MarkedIdx(0) As Integer

        MarkedIdx(0) = DelayResultDataGrid.CurrentRowIndex
        Dim DelayLimitCheck As DelayLimitCheck = New DelayLimitCheck()
        DelayLimitCheck.IncludeComment = IncludeCommentCheckBox.Checked
        DelayLimitCheck.CommentText = CommentText
        DelayLimitCheck.IncludeDetails = IncludeDetailsCheckBox.Checked
        DelayLimitCheck.IncludeDUT = IncludeDUTCheckBox.Checked
        DelayLimitCheck.TestObject = TestObject
        DelayLimitCheck.IncludeOperator = IncludeOperatorCheckBox.Checked
        DelayLimitCheck.OperatorName = OperatorName
        DelayLimitCheck.Preview = PreviewCheckBox.Checked
        DelayLimitCheck.DelayLimitFile = DelayLimitFile
        DelayLimitCheck.XMLData = XMLData
        DelayLimitCheck.SelectedIndex = MarkedIdx
        DelayLimitCheck.ExportDirectory = ExportDir
        DelayLimitCheck.ShowDialog()
        ' The delay limit file kept here is separate from MOSLimitFile, so each kind of check
        ' remembers its own limits while both update the same export folder.
        DelayLimitFile = DelayLimitCheck.DelayLimitFile
        ExportDir = DelayLimitCheck.ExportDirectory
        DelayLimitCheck.Dispose()
        DelayLimitCheck = Nothing

    End Sub

    ''' <summary>
    ''' Same as CheckAllMOSResults, but over DelayStatistics; two rows give {0, 1}, and no rows give
    ''' an empty array.
    ''' </summary>
    Private Sub CheckAllDelayResults()

        Dim J As Integer
        Dim AllIdx(XMLData.Tables("DelayStatistics").Rows.Count - 1) As Integer

        For J = 0 To AllIdx.Length - 1
            AllIdx(J) = J
        Next

        Dim DelayLimitCheck As DelayLimitCheck = New DelayLimitCheck()
        DelayLimitCheck.IncludeComment = IncludeCommentCheckBox.Checked
        DelayLimitCheck.CommentText = CommentText
        DelayLimitCheck.IncludeDetails = IncludeDetailsCheckBox.Checked
        DelayLimitCheck.IncludeDUT = IncludeDUTCheckBox.Checked
        DelayLimitCheck.TestObject = TestObject
        DelayLimitCheck.IncludeOperator = IncludeOperatorCheckBox.Checked
        DelayLimitCheck.OperatorName = OperatorName
        DelayLimitCheck.Preview = PreviewCheckBox.Checked
        DelayLimitCheck.DelayLimitFile = DelayLimitFile
        DelayLimitCheck.XMLData = XMLData
        DelayLimitCheck.SelectedIndex = AllIdx
        DelayLimitCheck.ExportDirectory = ExportDir

        DelayLimitCheck.ShowDialog()
        DelayLimitFile = DelayLimitCheck.DelayLimitFile
        ExportDir = DelayLimitCheck.ExportDirectory
        DelayLimitCheck.Dispose()
        DelayLimitCheck = Nothing

    End Sub

    ''' <summary>
    ''' Collects ticked DelayStatistics rows the same way CheckSelectedMOSResults does. DBNull in
    ''' Select counts as not ticked, and with no ticks SelIdx reaches the dialog as Nothing.
    ''' </summary>
    Private Sub CheckSelectedDelayResults()
        Dim J As Integer
        Dim SelIdx() As Integer

        For J = 0 To XMLData.Tables("DelayStatistics").Rows.Count - 1
            If Not IsDBNull(XMLData.Tables("DelayStatistics").Rows(J)("Select")) AndAlso CType(XMLData.Tables("DelayStatistics").Rows(J)("Select"), Boolean) Then
                If SelIdx Is Nothing Then
                    ReDim SelIdx(0)
                Else
                    ReDim Preserve SelIdx(SelIdx.Length)
                End If
                SelIdx(SelIdx.Length - 1) = J
            End If
        Next

        Dim DelayLimitCheck As DelayLimitCheck = New DelayLimitCheck()
        DelayLimitCheck.IncludeComment = IncludeCommentCheckBox.Checked
        DelayLimitCheck.CommentText = CommentText
        DelayLimitCheck.IncludeDetails = IncludeDetailsCheckBox.Checked
        DelayLimitCheck.IncludeDUT = IncludeDUTCheckBox.Checked
        DelayLimitCheck.TestObject = TestObject
        DelayLimitCheck.IncludeOperator = IncludeOperatorCheckBox.Checked
        DelayLimitCheck.OperatorName = OperatorName
        DelayLimitCheck.Preview = PreviewCheckBox.Checked
        DelayLimitCheck.DelayLimitFile = DelayLimitFile
        DelayLimitCheck.XMLData = XMLData
        DelayLimitCheck.SelectedIndex = SelIdx
        DelayLimitCheck.ExportDirectory = ExportDir
        DelayLimitCheck.ShowDialog()
        DelayLimitFile = DelayLimitCheck.DelayLimitFile
        ExportDir = DelayLimitCheck.ExportDirectory
        DelayLimitCheck.Dispose()
        DelayLimitCheck = Nothing

    End Sub

    ''' <summary>
    ''' Finds the install folder by trying, in order, the ProgramFiles special folder, two fixed C:
    ''' paths and the folder of the running assembly. It returns the first that exists, or
    ''' String.Empty after a warning when none exists or a step throws.
    ''' </summary>
    Private Function ApplicationFolder() As String
        Dim DirC As String = "\Bellefen&Prisator\1GA62"
        Dim Dir As String
        Try
            Dir = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & DirC
            ' A 32-bit process on 64-bit Windows gets the (x86) folder from ProgramFiles, so the
            ' two fixed paths cover an install under either folder.
            If Not Directory.Exists(Dir) Then
                If Directory.Exists("C:\Program Files" & DirC) Then
                    Dir = "C:\Program Files" & DirC
                ElseIf Directory.Exists("C:\Program Files (x86)" & DirC) Then
                    Dir = "C:\Program Files (x86)" & DirC
                ElseIf Directory.Exists(IO.Path.GetDirectoryName(GetType(Form1).Assembly.Location)) Then
                    Dir = IO.Path.GetDirectoryName(GetType(Form1).Assembly.Location)
                Else
                    ' The message shows only the first candidate, the one built from the
                    ' ProgramFiles special folder.
                    MessageBox.Show("Program files directory not found." & vbCrLf & "'" & Dir & "'", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Dir = String.Empty
                End If
            End If
        Catch Ex As Exception
            ' An exception from any step, for example from GetFolderPath or Assembly.Location,
            ' gives the caller the same empty result as a missing folder.
            Dir = String.Empty
            MessageBox.Show("Error during determination of program files directory.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return Dir
    End Function

    ''' <summary>
    ''' Drive-letter roots stay as they are on Windows. Elsewhere the drive letter is dropped and
    ''' the rest is placed under the user's home folder, so "D:\UPV\1GA62" becomes ~/UPV/1GA62.
    ''' </summary>
    Shared Function LocalRoot(ByVal WindowsPath As String) As String
        ' The platform is told apart by its directory separator, so any system that uses a
        ' backslash keeps the path unchanged.
        If IO.Path.DirectorySeparatorChar = "\"c Then Return WindowsPath
        ' Substring(3) expects the path to start with a three-character drive root such as "D:\".
        ' Backslashes in the rest become the local separator before the path is joined to the home
        ' folder.
        Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), _
                               WindowsPath.Substring(3).Replace("\"c, IO.Path.DirectorySeparatorChar))
    End Function

    ''' <summary>
    ''' Opens the Analysis dialog modally for the given file and setup name with the form's
    ''' WorkingDir and HasB2, and disposes it once it closes.
    ''' </summary>
    Private Sub FT_Analysis(ByVal FileName As String, ByVal SetupName As String)
        Dim Analysis As Analysis = New Analysis(FileName, SetupName, WorkingDir, HasB2)

        Analysis.ShowDialog()
        Analysis.Dispose()
        Analysis = Nothing

    End Sub

    ''' <summary>
    ''' Reports whether the analyzer lists an option that starts with Name. It opens its own session
    ''' to localhost, sends the IEEE 488.2 *OPT? query, whose reply is a comma-separated list, and
    ''' closes the session again. If the session cannot be opened, the result is False.
    ''' </summary>
    Private Function CheckOption(ByVal Name As String) As Boolean
        Dim Opt As String
        Dim Opts() As String
        Dim Result As Boolean = False

        If UPVRemote.InitiateUpx("localhost") Then
            ' If the query fails, UPVQuery has already shown the error dialog, and whatever reply
            ' came back is still split and searched.
            Opt = UPVQuery("*OPT?")
            Opts = Split(Opt, ",")
            For Each Opt In Opts
                ' The test is a prefix match: with Name "B4" and a reply "B1,B41,B4", both "B41"
                ' and "B4" set Result. Entries shorter than Name are skipped by the length check,
                ' which also keeps Substring from throwing.
                If Opt.Length >= Name.Length AndAlso Opt.Substring(0, Name.Length) = Name Then Result = True
            Next
            UPVRemote.CloseUpx()
        End If
        Return Result
    End Function

#End Region

#Region " Event Methods "

    ''' <summary>
    ''' Each browse button on a tab only forwards to a browse method of the form, so the file dialog
    ''' and what it fills in depend on that method, not on the tab.
    ''' </summary>
    Private Sub DecoderCalBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalBrowseButton1.Click
        DecoderCalBrowse()
    End Sub

    Private Sub DecoderCalBrowseButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalBrowseButton2.Click
        DecoderCalBrowse()
    End Sub

    Private Sub EncoderCalBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncoderCalBrowseButton1.Click
        EncoderCalBrowse()
    End Sub

    Private Sub EncoderCalBrowseButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncoderCalBrowseButton2.Click
        DecoderCalBrowse()
    End Sub

    Private Sub MobileInCalBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileInCalBrowseButton1.Click
        MobileInCalBrowse()
    End Sub

    Private Sub MobileInCalBrowseButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileInCalBrowseButton2.Click
        MobileInCalBrowse()
    End Sub

    Private Sub MobileOutCalBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileOutCalBrowseButton1.Click
        MobileOutCalBrowse()
    End Sub

    Private Sub MobileOutCalBrowseButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileOutCalBrowseButton2.Click
        MobileOutCalBrowse()
    End Sub

    Private Sub DecoderCalBrowseButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalBrowseButton3.Click
        EncoderCalBrowse()
    End Sub

    ''' <summary>
    ''' Shows the viewer non-modally, so the call returns at once and several viewers can be open
    ''' together; the viewer is not disposed here.
    ''' </summary>
    Private Sub ShowSchematic(ByVal CaptionText As String, ByVal PictureFileName As String)
        Dim PictureViewer As PictureViewer = New PictureViewer(CaptionText, PictureFileName)
        PictureViewer.Show()
    End Sub

    ''' <summary>
    ''' Picks the picture by the tab's radio choice: CSRadioButton1 first, then MSRadioButton1,
    ''' otherwise the third file. Paths join ProgramDir with the platform separator, and the names
    ''' keep their mixed case, which matters on case-sensitive file systems.
    ''' </summary>
    Private Sub ShowUplinkSchematicButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowUplinkSchematicButton.Click
        If CSRadioButton1.Checked = True Then
            ShowSchematic("Uplink Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "uplink.gif")
        ElseIf MSRadioButton1.Checked = True Then
            ShowSchematic("Uplink Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "uplink_MS.tif")
        Else
            ShowSchematic("Uplink Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "Uplink_IA.tif")
        End If
    End Sub

    ''' <summary>
    ''' Uses the same choice order as the schematic button, so the text always matches the picture
    ''' the same selection would show.
    ''' </summary>
    Private Sub ShowUplinkInstructionsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowUplinkInstructionsButton.Click
        If CSRadioButton1.Checked = True Then
            ShowInstructions("Uplink Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "uplink.txt")
        ElseIf MSRadioButton1.Checked = True Then
            ShowInstructions("Uplink Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "uplink_MS.txt")
        Else
            ShowInstructions("Uplink Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "uplink_IA.txt")
        End If
    End Sub

    Private Sub ShowDownlinkSchematicButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowDownlinkSchematicButton.Click
        If CSRadioButton2.Checked = True Then
            ShowSchematic("Downlink Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "downlink.gif")
        ElseIf MSRadioButton2.Checked = True Then
            ShowSchematic("Downlink Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "downlink_MS.tif")
        Else
            ShowSchematic("Downlink Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "Downlink_IA.tif")
        End If
    End Sub

    Private Sub ShowDownlinkInstructionsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowDownlinkInstructionsButton.Click
        If CSRadioButton2.Checked = True Then
            ShowInstructions("Downlink Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "downlink.txt")
        ElseIf MSRadioButton2.Checked = True Then
            ShowInstructions("Downlink Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "downlink_MS.txt")
        Else
            ShowInstructions("Downlink Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "downlink_IA.txt")
        End If
    End Sub

    ''' <summary>
    ''' The third picture is spelled NetLoop_IA.tif while the text file is netloop_IA.txt. Both
    ''' names must exist exactly as written in ProgramDir.
    ''' </summary>
    Private Sub ShowNetworkLoopSchematicButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowNetworkLoopSchematicButton.Click
        If CSRadioButton3.Checked = True Then
            ShowSchematic("Network Loop Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "netloop.gif")
        ElseIf MSRadioButton3.Checked = True Then
            ShowSchematic("Network Loop Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "netloop_MS.tif")
        Else
            ShowSchematic("Network Loop Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "NetLoop_IA.tif")
        End If
    End Sub

    Private Sub ShowNetworkLoopInstructionsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowNetworkLoopInstructionsButton.Click
        If CSRadioButton3.Checked = True Then
            ShowInstructions("Network Loop Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "netloop.txt")
        ElseIf MSRadioButton3.Checked = True Then
            ShowInstructions("Network Loop Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "netloop_MS.txt")
        Else
            ShowInstructions("Network Loop Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "netloop_IA.txt")
        End If
    End Sub

    Private Sub ShowMobileLoopSchematicButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowMobileLoopSchematicButton.Click
        If CSRadioButton4.Checked = True Then
            ShowSchematic("Mobile Loop Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "mobileloop.gif")
        ElseIf MSRadioButton4.Checked = True Then
            ShowSchematic("Mobile Loop Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "mobileloop_MS.tif")
        Else
            ShowSchematic("Mobile Loop Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "MobileLoop_IA.tif")
        End If
    End Sub

    Private Sub ShowMobileLoopInstructionsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowMobileLoopInstructionsButton.Click
        If CSRadioButton4.Checked = True Then
            ShowInstructions("Mobile Loop Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "mobileloop.txt")
        ElseIf MSRadioButton4.Checked = True Then
            ShowInstructions("Mobile Loop Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "mobileloop_MS.txt")
        Else
            ShowInstructions("Mobile Loop Measurement", ProgramDir & IO.Path.DirectorySeparatorChar & "mobileloop_IA.txt")
        End If
    End Sub

    ''' <summary>
    ''' The four dBFS boxes on the tabs are kept equal. Each assignment raises that box's
    ''' ValueChanged, and the inequality tests end the chain. Example: the user sets box 1 to -10;
    ''' box 2 is set and its handler sets boxes 3 and 4; back here, those already hold -10 and are
    ''' left alone.
    ''' </summary>
    Private Sub dBFSUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dBFSUpDown1.ValueChanged
        If dBFSUpDown2.Value <> dBFSUpDown1.Value Then dBFSUpDown2.Value = dBFSUpDown1.Value
        If dBFSUpDown3.Value <> dBFSUpDown1.Value Then dBFSUpDown3.Value = dBFSUpDown1.Value
        If dBFSUpDown4.Value <> dBFSUpDown1.Value Then dBFSUpDown4.Value = dBFSUpDown1.Value
    End Sub

    Private Sub dBFSUpDown2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dBFSUpDown2.ValueChanged
        If dBFSUpDown1.Value <> dBFSUpDown2.Value Then dBFSUpDown1.Value = dBFSUpDown2.Value
        If dBFSUpDown3.Value <> dBFSUpDown2.Value Then dBFSUpDown3.Value = dBFSUpDown2.Value
        If dBFSUpDown4.Value <> dBFSUpDown2.Value Then dBFSUpDown4.Value = dBFSUpDown2.Value
    End Sub

    Private Sub dBFSUpDown3_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dBFSUpDown3.ValueChanged
        If dBFSUpDown1.Value <> dBFSUpDown3.Value Then dBFSUpDown1.Value = dBFSUpDown3.Value
        If dBFSUpDown2.Value <> dBFSUpDown3.Value Then dBFSUpDown2.Value = dBFSUpDown3.Value
        If dBFSUpDown4.Value <> dBFSUpDown3.Value Then dBFSUpDown4.Value = dBFSUpDown3.Value
    End Sub

    Private Sub dBFSUpDown4_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dBFSUpDown4.ValueChanged
        If dBFSUpDown1.Value <> dBFSUpDown4.Value Then dBFSUpDown1.Value = dBFSUpDown4.Value
        If dBFSUpDown2.Value <> dBFSUpDown4.Value Then dBFSUpDown2.Value = dBFSUpDown4.Value
        If dBFSUpDown3.Value <> dBFSUpDown4.Value Then dBFSUpDown3.Value = dBFSUpDown4.Value
    End Sub

    ''' <summary>
    ''' Every tab's clear button calls the same ClearWavFileTextBoxes, so clearing on one tab clears
    ''' whatever that method clears on all tabs.
    ''' </summary>
    Private Sub WavFileClearButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileClearButton1.Click
        ClearWavFileTextBoxes()
    End Sub

    Private Sub WavFileClearButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileClearButton2.Click
        ClearWavFileTextBoxes()
    End Sub

    Private Sub WavFileClearButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileClearButton3.Click
        ClearWavFileTextBoxes()
    End Sub

    Private Sub WavFileClearButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileClearButton4.Click
        ClearWavFileTextBoxes()
    End Sub

    Private Sub WavFileBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileBrowseButton1.Click
        WavFileBrowse()
    End Sub

    Private Sub WavFileBrowseButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileBrowseButton2.Click
        WavFileBrowse()
    End Sub

    Private Sub WavFileBrowseButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileBrowseButton3.Click
        WavFileBrowse()
    End Sub

    Private Sub WavFileBrowseButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WavFileBrowseButton4.Click
        WavFileBrowse()
    End Sub

    Private Sub DecoderCalButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalButton1.Click
        DecoderCalibration()
    End Sub

    Private Sub DecoderCalButton32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalButton32.Click
        DecoderCalibration()
    End Sub

    Private Sub DecoderCalButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalButton3.Click
        DecoderCalibration()
    End Sub

    Private Sub EncoderCalButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncoderCalButton1.Click
        EncoderCalibration()
    End Sub

    Private Sub EncoderCalButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncoderCalButton2.Click
        EncoderCalibration()
    End Sub

    Private Sub MobileOutCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileOutCalButton.Click
        MobileOutputCalibration()
    End Sub

    Private Sub MobileInCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileInCalButton.Click
        ' MobileInputCalibration runs only after a Yes; a No leaves everything unchanged.
        If MessageBox.Show("This function is only applicable if the" & vbCrLf & "expected overall uplink delay is between" & vbCrLf & "50 ms and 260 ms." & vbCrLf & "The use of 'M.I. Speech Cal.' is recommended." & vbCrLf & "Proceed anyway?", "Mobile Input Calibration", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            MobileInputCalibration()
        End If
    End Sub

    ''' <summary>
    ''' All four load buttons pass StartCheckBox.Checked to their loader, so one check box governs
    ''' every tab.
    ''' </summary>
    Private Sub UplinkSetupLoadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UplinkSetupLoadButton.Click
        LoadUplinkSetup(StartCheckBox.Checked)
    End Sub

    Private Sub DownlinkSetupLoadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownlinkSetupLoadButton.Click
        LoadDownlinkSetup(StartCheckBox.Checked)
    End Sub

    Private Sub NetworkLoopSetupLoadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetworkLoopSetupLoadButton.Click
        LoadNetworkLoopSetup(StartCheckBox.Checked)
    End Sub

    Private Sub MobileLoopSetupLoadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileLoopSetupLoadButton.Click
        LoadMobileLoopSetup(StartCheckBox.Checked)
    End Sub

    Private Sub UplinkSetupBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UplinkSetupBrowseButton.Click
        BrowseUplinkSetup()
    End Sub

    Private Sub DownlinkSetupBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownlinkSetupBrowseButton.Click
        BrowseDownlinkSetup()
    End Sub

    Private Sub NetworkLoopBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetworkLoopBrowseButton.Click
        BrowseNetworkLoopSetup()
    End Sub

    Private Sub MobileLoopBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileLoopBrowseButton.Click
        BrowseMobileLoopSetup()
    End Sub

    ''' <summary>
    ''' After an OK, clears the calibration values, their file and value boxes, the setup names and
    ''' the wav files. The four calibration values are set to NaN, not zero, and the dBFS boxes are
    ''' set to zero.
    ''' </summary>
    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        If MessageBox.Show("Do you really want to clear all values?", "Clear All Values", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
            DecoderCalValue = NaN
            EncoderCalValue = NaN
            MobileInCalValue = NaN
            MobileOutCalValue = NaN
            DecoderCalFileTextBox1.Text = ""
            DecoderCalFileTextBox2.Text = ""
            DecoderCalFileTextBox3.Text = ""
            EncoderCalFileTextBox1.Text = ""
            EncoderCalFileTextBox2.Text = ""
            MobileInCalFileTextBox1.Text = ""
            MobileInCalFileTextBox2.Text = ""
            MobileOutCalFileTextBox1.Text = ""
            MobileOutCalFileTextBox2.Text = ""
            DecoderCalValueTextBox1.Text = ""
            DecoderCalValueTextBox2.Text = ""
            DecoderCalValueTextBox3.Text = ""
            EncoderCalValueTextBox1.Text = ""
            EncoderCalValueTextBox2.Text = ""
            MobileInCalValueTextBox1.Text = ""
            MobileInCalValueTextBox2.Text = ""
            MobileOutCalValueTextBox1.Text = ""
            MobileOutCalValueTextBox2.Text = ""
            UplinkSetupTextBox.Text = ""
            DownlinkSetupTextBox.Text = ""
            NetworkLoopSetupTextBox.Text = ""
            MobileLoopSetupTextBox.Text = ""
            WavFileTextBox1.Text = ""
            WavFileTextBox2.Text = ""
            WavFileTextBox3.Text = ""
            WavFileTextBox4.Text = ""
            ' Setting dBFSUpDown1 to zero already brings the other three to zero through its
            ' ValueChanged handler, so the next three assignments find zero in place and raise
            ' nothing more.
            dBFSUpDown1.Value = Decimal.Zero
            dBFSUpDown2.Value = Decimal.Zero
            dBFSUpDown3.Value = Decimal.Zero
            dBFSUpDown4.Value = Decimal.Zero
        End If
    End Sub

    Private Sub UplinkIOCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UplinkIOCalButton.Click
        UplinkIOCalibration()
    End Sub

    Private Sub DownlinkIOCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownlinkIOCalButton.Click
        DownlinkIOCalibration()
    End Sub

    Private Sub NetworkLoopIOCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetworkLoopIOCalButton.Click
        NetworkLoopIOCalibration()
    End Sub

    Private Sub MobileLoopIOCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileLoopIOCalButton.Click
        MobileLoopIOCalibration()
    End Sub

    Private Sub MISpeechCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MISpeechCalButton.Click
        MISpeechCalibration()
    End Sub

    Private Sub GenFiltBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenFiltBrowseButton.Click
        GenFiltBrowse()
    End Sub

    ''' <summary>
    ''' Ticking here copies the state to GenFiltCheckBox1 first. Its handler runs inside that
    ''' assignment and may already open GenFiltBrowse when no filter file is set. The warning
    ''' follows, and the browse call below runs only if the text box is still empty.
    ''' </summary>
    Private Sub GenFiltCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenFiltCheckBox.CheckedChanged
        GenFiltCheckBox1.Checked = GenFiltCheckBox.Checked
        If GenFiltCheckBox.Checked = True Then
            ' The warning appears whenever this box becomes ticked, including when the user ticks
            ' GenFiltCheckBox1, because that box's handler sets this one.
            MessageBox.Show("When using a speaker or artificial mouth for feeding the signal to the mobile," & vbCrLf & "make sure that the power amplifier in use cannot overload the speaker!" & vbCrLf & "Bellefen & Prisator assumes no liability for any inappropriate external setup.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            If GenFiltTextBox.Text = String.Empty Then GenFiltBrowse()
        End If
    End Sub

    ''' <summary>
    ''' Copying into GenFiltCheckBox runs that box's handler whenever its state changes. That
    ''' handler returns the same value here without raising another change, and it shows the warning
    ''' on ticking.
    ''' </summary>
    Private Sub GenFiltCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenFiltCheckBox1.CheckedChanged
        GenFiltCheckBox.Checked = GenFiltCheckBox1.Checked
        If GenFiltCheckBox.Checked And GenFiltTextBox.Text = String.Empty Then GenFiltBrowse()
    End Sub

    Private Sub GenFiltBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenFiltBrowseButton1.Click
        GenFiltBrowse()
    End Sub

    Private Sub AnFiltBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnFiltBrowseButton1.Click
        AnFiltBrowse()
    End Sub

    Private Sub AnFiltBrowseButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnFiltBrowseButton2.Click
        AnFiltBrowse()
    End Sub

    Private Sub UplinkIOSpeechCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UplinkIOSpeechCalButton.Click
        UplinkIOSpeechCalibration()
    End Sub

    Private Sub DownlinkIOSpeechCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownlinkIOSpeechCalButton.Click
        DownlinkIOSpeechCalibration()
    End Sub

    Private Sub NetworkLoopSpeechCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetworkLoopSpeechCalButton.Click
        NetworkLoopIOSpeechCalibration()
    End Sub

    Private Sub MobileLoopSpeechCalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileLoopSpeechCalButton.Click
        MobileLoopIOSpeechCalibration()
    End Sub

    ''' <summary>
    ''' Keeps both analyzer filter check boxes equal. Assigning a state the other box already has
    ''' raises no further CheckedChanged, so the pair does not loop. When ticked, the other box's
    ''' handler runs first and may browse; this line browses only if AnFiltTextBox1 is still empty.
    ''' </summary>
    Private Sub AnFiltCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnFiltCheckBox1.CheckedChanged
        AnFiltCheckBox2.Checked = AnFiltCheckBox1.Checked
        If AnFiltCheckBox1.Checked And AnFiltTextBox1.Text = String.Empty Then AnFiltBrowse()
    End Sub

    ''' <summary>
    ''' Each text box copies its text into its twin, so the filter file name shows on both tabs;
    ''' GenFiltTextBox and GenFiltTextBox1 are paired the same way.
    ''' </summary>
    Private Sub AnFiltTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnFiltTextBox1.TextChanged
        AnFiltTextBox2.Text = AnFiltTextBox1.Text
    End Sub

    Private Sub AnFiltTextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnFiltTextBox2.TextChanged
        AnFiltTextBox1.Text = AnFiltTextBox2.Text
    End Sub

    Private Sub AnFiltCheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnFiltCheckBox2.CheckedChanged
        AnFiltCheckBox1.Checked = AnFiltCheckBox2.Checked
        If AnFiltCheckBox1.Checked And AnFiltTextBox1.Text = String.Empty Then AnFiltBrowse()
    End Sub

    Private Sub GenFiltTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenFiltTextBox.TextChanged
        GenFiltTextBox1.Text = GenFiltTextBox.Text
    End Sub

    Private Sub GenFiltTextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenFiltTextBox1.TextChanged
        GenFiltTextBox.Text = GenFiltTextBox1.Text
    End Sub

    ''' <summary>
    ''' Same chained sync as the dBFS boxes, for the four FS check boxes; the inequality tests stop
    ''' the nested CheckedChanged calls.
    ''' </summary>
    Private Sub FSCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSCheckBox1.CheckedChanged
        If FSCheckBox2.Checked <> FSCheckBox1.Checked Then FSCheckBox2.Checked = FSCheckBox1.Checked
        If FSCheckBox3.Checked <> FSCheckBox1.Checked Then FSCheckBox3.Checked = FSCheckBox1.Checked
        If FSCheckBox4.Checked <> FSCheckBox1.Checked Then FSCheckBox4.Checked = FSCheckBox1.Checked
    End Sub

    Private Sub FSCheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSCheckBox2.CheckedChanged
        If FSCheckBox1.Checked <> FSCheckBox2.Checked Then FSCheckBox1.Checked = FSCheckBox2.Checked
        If FSCheckBox3.Checked <> FSCheckBox2.Checked Then FSCheckBox3.Checked = FSCheckBox2.Checked
        If FSCheckBox4.Checked <> FSCheckBox2.Checked Then FSCheckBox4.Checked = FSCheckBox2.Checked
    End Sub

    Private Sub FSCheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSCheckBox3.CheckedChanged
        If FSCheckBox1.Checked <> FSCheckBox3.Checked Then FSCheckBox1.Checked = FSCheckBox3.Checked
        If FSCheckBox2.Checked <> FSCheckBox3.Checked Then FSCheckBox2.Checked = FSCheckBox3.Checked
        If FSCheckBox4.Checked <> FSCheckBox3.Checked Then FSCheckBox4.Checked = FSCheckBox3.Checked
    End Sub

    Private Sub FSCheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FSCheckBox4.CheckedChanged
        If FSCheckBox1.Checked <> FSCheckBox4.Checked Then FSCheckBox1.Checked = FSCheckBox4.Checked
        If FSCheckBox2.Checked <> FSCheckBox4.Checked Then FSCheckBox2.Checked = FSCheckBox4.Checked
        If FSCheckBox3.Checked <> FSCheckBox4.Checked Then FSCheckBox3.Checked = FSCheckBox4.Checked
    End Sub

    ''' <summary>
    ''' Passes its state in both directions. When this button is unchecked because a Cont button was
    ''' chosen, the other four Single buttons are unchecked too.
    ''' </summary>
    Private Sub PlaySingleRadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlaySingleRadioButton1.CheckedChanged
        If PlaySingleRadioButton2.Checked <> PlaySingleRadioButton1.Checked Then PlaySingleRadioButton2.Checked = PlaySingleRadioButton1.Checked
        If PlaySingleRadioButton3.Checked <> PlaySingleRadioButton1.Checked Then PlaySingleRadioButton3.Checked = PlaySingleRadioButton1.Checked
        If PlaySingleRadioButton4.Checked <> PlaySingleRadioButton1.Checked Then PlaySingleRadioButton4.Checked = PlaySingleRadioButton1.Checked
        If PlaySingleRadioButton5.Checked <> PlaySingleRadioButton1.Checked Then PlaySingleRadioButton5.Checked = PlaySingleRadioButton1.Checked
    End Sub

    ''' <summary>
    ''' Choosing Single or Cont. on any tab is passed on to the other four the same way, so the
    ''' five pairs always show the one state.
    ''' </summary>
    Private Sub PlaySingleRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlaySingleRadioButton2.CheckedChanged, PlaySingleRadioButton3.CheckedChanged, PlaySingleRadioButton4.CheckedChanged, PlaySingleRadioButton5.CheckedChanged
        ' Radio buttons raise CheckedChanged when they lose the check as well as when they gain
        ' it, so only a button that became checked acts. Checking PlaySingleRadioButton1 runs its
        ' handler, which spreads the state, and the handlers of the others then find button 1
        ' already checked.
        If CType(sender, RadioButton).Checked Then PlaySingleRadioButton1.Checked = True
    End Sub

    ''' <summary>
    ''' One handler serves all five Cont buttons. The Not tests skip buttons that are already
    ''' checked, so the nested CheckedChanged calls raised by each assignment end without further
    ''' changes.
    ''' </summary>
    Private Sub PlayContRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayContRadioButton1.CheckedChanged, PlayContRadioButton2.CheckedChanged, PlayContRadioButton3.CheckedChanged, PlayContRadioButton4.CheckedChanged, PlayContRadioButton5.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            If Not PlayContRadioButton1.Checked Then PlayContRadioButton1.Checked = True
            If Not PlayContRadioButton2.Checked Then PlayContRadioButton2.Checked = True
            If Not PlayContRadioButton3.Checked Then PlayContRadioButton3.Checked = True
            If Not PlayContRadioButton4.Checked Then PlayContRadioButton4.Checked = True
            If Not PlayContRadioButton5.Checked Then PlayContRadioButton5.Checked = True
        End If
    End Sub

#End Region

End Class
