' Saves the form's state to disk. SaveSettings turns control values, several form fields and the
' test object's details into a text file, setup.set in WorkingDir, with one value per line, then
' writes XMLData to data.xml beside it. The two StoreCalFile overloads write a short calibration
' file holding a type name, a value and, optionally, a filter file path. All three use the Visual
' Basic FileOpen/PrintLine/FileClose file-number calls: number 2 for the settings file and 4 for
' calibration files. The files carry no keys, so each value is known only by its line position
' after the header and must be read back in this same order.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub SaveSettings()

        ' Both paths join WorkingDir and a file name with the platform separator, so a WorkingDir
        ' of D gives D\setup.set and D\data.xml on Windows.
        Dim FileName As String = WorkingDir & IO.Path.DirectorySeparatorChar & "setup.set"
        Dim DataFile As String = WorkingDir & IO.Path.DirectorySeparatorChar & "data.xml"
        Try

            ' Any existing setup.set is removed first; this is the same path as FileName, spelled
            ' out again.
            If File.Exists(WorkingDir & IO.Path.DirectorySeparatorChar & "setup.set") = True Then

                File.Delete(WorkingDir & IO.Path.DirectorySeparatorChar & "setup.set")

            End If

            ' File number 2 is the handle that every PrintLine below and the FileClose(2) at the
            ' end refer to.
            FileOpen(2, FileName, OpenMode.Output)

            ' The fixed first line marks the file as a settings file; every later value is found
            ' by counting lines from here.
            PrintLine(2, "UPV_1GA50_SETUP")

            ' Each calibration entry takes two lines: the file text from its text box, then its
            ' value in invariant format, so 3.5 is written as "3.5" whatever the user's locale.
            PrintLine(2, DecoderCalFileTextBox1.Text)
            If Not Double.IsNaN(DecoderCalValue) Then
                PrintLine(2, DecoderCalValue.ToString(Globalization.CultureInfo.InvariantCulture))
            Else
                ' A NaN value still writes an empty line, so the line count, and with it the
                ' position of every later value, stays the same.
                PrintLine(2, "")
            End If

            PrintLine(2, EncoderCalFileTextBox1.Text)
            If Not Double.IsNaN(EncoderCalValue) Then
                PrintLine(2, EncoderCalValue.ToString(Globalization.CultureInfo.InvariantCulture))
            Else
                PrintLine(2, "")
            End If

            PrintLine(2, MobileInCalFileTextBox1.Text)
            If Not Double.IsNaN(MobileInCalValue) Then
                PrintLine(2, MobileInCalValue.ToString(Globalization.CultureInfo.InvariantCulture))
            Else
                PrintLine(2, "")
            End If
            PrintLine(2, MobileOutCalFileTextBox1.Text)
            If Not Double.IsNaN(MobileOutCalValue) Then
                PrintLine(2, MobileOutCalValue.ToString(Globalization.CultureInfo.InvariantCulture))
            Else
                PrintLine(2, "")
            End If

            ' The four test setup file paths, uplink to mobile loop, take one line each.
            PrintLine(2, UplinkSetupTextBox.Text)

            PrintLine(2, DownlinkSetupTextBox.Text)

            PrintLine(2, NetworkLoopSetupTextBox.Text)

            PrintLine(2, MobileLoopSetupTextBox.Text)

            PrintLine(2, WavFileTextBox1.Text)

            ' Decimal values are written with a point, the separator that Val reads back.
            PrintLine(2, dBFSUpDown1.Value.ToString(Globalization.CultureInfo.InvariantCulture))

            ' Check boxes and radio buttons are stored as "1" when checked and "0" otherwise; the
            ' same pattern repeats for the flags below.
            If MinimizeCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If StartCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            ' The value is fixed, but the line is still written so that later lines keep their
            ' positions.
            PrintLine(2, "1") 'Network setup = always CS call

            PrintLine(2, GenFiltTextBox.Text) 'Generator filter 

            If GenFiltCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            PrintLine(2, AnFiltTextBox1.Text) 'Analyzer filter

            If AnFiltCheckBox1.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            ' SelectedIndex is written as an integer and is -1 when no tab is selected.
            PrintLine(2, TabControl1.SelectedIndex.ToString)

            If FSCheckBox1.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            PrintLine(2, RepetitionNumericUpDown.Value.ToString)

            PrintLine(2, IgnoreHighestNumericUpDown.Value.ToString)

            PrintLine(2, IgnoreLowestNumericUpDown.Value.ToString)

            If NormalizeEachRadioButton.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If LengthWeightRadioButton.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If StoreCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            PrintLine(2, DegradedFolderTextBox.Text)

            If ToControlCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If AutoGainRadioButton.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If IncludeDetailsCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If IncludeCommentCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            ' CommentText and OperatorName are form fields, not control values, and each follows
            ' its include flag. A value holding a line break would spread over two lines and shift
            ' every later value.
            PrintLine(2, CommentText)

            If IncludeOperatorCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            PrintLine(2, OperatorName)

            If IncludeDUTCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            ' The test object's name, type, manufacturer and serial take four consecutive lines,
            ' in that order.
            PrintLine(2, TestObject.Name)
            PrintLine(2, TestObject.Type)
            PrintLine(2, TestObject.Manufacturer)
            PrintLine(2, TestObject.Serial)

            If PreviewCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If UplinkCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If DownlinkCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If NetLoopCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If MobileLoopCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            ' The four folder fields are written as they are stored, one per line.
            PrintLine(2, SetupDir)
            PrintLine(2, SignalDir)
            PrintLine(2, CalibDir)
            PrintLine(2, ExportDir)

            ' The network level is followed by one code for the network choice: 1 for CS, 2 for
            ' MS, 3 for CMW and 4 when none of those three buttons is checked.
            PrintLine(2, NetLevelNumericUpDown.Value.ToString(Globalization.CultureInfo.InvariantCulture))
            If CSRadioButton1.Checked = True Then

                PrintLine(2, "1")

            ElseIf MSRadioButton1.Checked = True Then

                PrintLine(2, "2")

            ElseIf CMWRadioButton1.Checked = True Then

                PrintLine(2, "3")

            Else

                PrintLine(2, "4")

            End If
            ' The trackbar's integer position is printed as it stands, for example 7 as "7".
            PrintLine(2, VolumeTrackBar.Value)

            ' Unlike the flags, this choice is coded 1 for the generator button and 2 otherwise,
            ' never 0.
            If GeneratorRadioButton.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "2")

            End If

            If SpeakerCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If HeadphonesCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If AnlgAuxOutCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            ' The delay settings start here: the signal list index (-1 with nothing selected), its
            ' level, then the DelayFSCheckBox flag.
            PrintLine(2, DelaySignalComboBox.SelectedIndex.ToString)
            PrintLine(2, DelaydBFSUpDown.Value.ToString(Globalization.CultureInfo.InvariantCulture))

            If DelayFSCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            ' Only the first two SpecialSpeedFactor entries are written here; the third comes much
            ' later, after the limit files.
            PrintLine(2, SpecialSpeedFactor(0).ToString)
            PrintLine(2, SpecialSpeedFactor(1).ToString)
            ' Four subtract values, one per path, in the same uplink-to-mobile-loop order as the
            ' setup paths above.
            PrintLine(2, ULSubtractUpDown.Value.ToString(Globalization.CultureInfo.InvariantCulture))
            PrintLine(2, DLSubtractUpDown.Value.ToString(Globalization.CultureInfo.InvariantCulture))
            PrintLine(2, NLSubtractUpDown.Value.ToString(Globalization.CultureInfo.InvariantCulture))
            PrintLine(2, MLSubtractUpDown.Value.ToString(Globalization.CultureInfo.InvariantCulture))

            PrintLine(2, DelayRepetitionUpDown.Value.ToString)
            PrintLine(2, DelayIgnoreHighestUpDown.Value.ToString)
            PrintLine(2, DelayIgnoreLowestUpDown.Value.ToString)

            If StoreCurvesCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            PrintLine(2, CurvesFolderTextBox.Text)

            If DelayUplinkCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If DelayDownlinkCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If DelayNetloopCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If DelayMobileloopCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If DelayDetailsCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If DelayCommentCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If DelayOperatorCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If DelayDUTCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If DelayPreviewCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If MinLevelCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            PrintLine(2, MinLevelUpDown.Value.ToString)

            If PlaySingleRadioButton1.Checked Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            If ShowCurvesCheckBox.Checked = True Then

                PrintLine(2, "1")

            Else

                PrintLine(2, "0")

            End If

            PrintLine(2, LengthUpDown.Value.ToString)
            PrintLine(2, MinSNUpDown.Value.ToString(Globalization.CultureInfo.InvariantCulture))
            PrintLine(2, RetriesUpDown.Value.ToString)

            ' The MOS and delay limit file paths come from fields rather than text boxes.
            PrintLine(2, MOSLimitFile)
            PrintLine(2, DelayLimitFile)


            ' The third speed factor sits after the limit files; moving it would change where
            ' every later line is found.
            PrintLine(2, SpecialSpeedFactor(2).ToString)


            ' The precondition flag, signal file and level are the last three lines of the file.
            If PreconditionCheckBox.Checked Then
                PrintLine(2, "1")
            Else
                PrintLine(2, "0")
            End If

            PrintLine(2, PreconditionSignalTextBox.Text)
            PrintLine(2, PreconditiondBFSNumericUpDown.Value.ToString(Globalization.CultureInfo.InvariantCulture))


            ' The settings file is closed before data.xml is touched, so a failure while writing
            ' the XML leaves setup.set complete.
            FileClose(2)

            ' The old data.xml is deleted before XMLData writes a new one; if WriteXml then
            ' throws, the Catch runs and no data.xml remains.
            If File.Exists(DataFile) Then
                File.Delete(DataFile)
            End If
            XMLData.WriteXml(DataFile)

        Catch exc As Exception

            ' FileClose with no argument closes every file opened through FileOpen, releasing file
            ' 2 wherever the error happened. The exception is dropped and the caller is not told.
            FileClose()

        End Try

    End Sub

    ''' <summary>
    ''' Writes a three-line calibration file: the "UPV_1GA50_CAL" marker, CalType, then CalValue. A
    ''' file of that name is deleted first.
    ''' </summary>
    Private Sub StoreCalFile(ByVal FileName As String, ByVal CalValue As Double, ByVal CalType As String)

        Try

            If File.Exists(FileName) = True Then

                File.Delete(FileName)

            End If

            ' File number 4 differs from the 2 used by SaveSettings, so both files can be open at
            ' once.
            FileOpen(4, FileName, OpenMode.Output)

            PrintLine(4, "UPV_1GA50_CAL")

            PrintLine(4, CalType)
            ' Writes up to six decimals with no leading zero: 12.3456789 gives "12.345679", 0.5
            ' gives ".5", -0.25 gives "-.25" and 0 gives an empty line. The decimal separator
            ' is a point in every culture, as LoadCalFile's Val reads it.
            PrintLine(4, CalValue.ToString("#.######", Globalization.CultureInfo.InvariantCulture))

            FileClose(4)

        Catch exc As Exception

            ' File 4 is closed on failure so the handle is released; the error is not reported to
            ' the caller.
            FileClose(4)

        End Try

    End Sub


    ''' <summary>
    ''' Same layout as the three-argument overload, plus a fourth line with FilterFile written only
    ''' when it is not empty. Because Visual Basic compares Nothing as equal to an empty string,
    ''' Nothing also leaves the file at three lines.
    ''' </summary>
    Private Sub StoreCalFile(ByVal FileName As String, ByVal CalValue As Double, ByVal CalType As String, ByVal FilterFile As String)

        Try

            If File.Exists(FileName) = True Then

                File.Delete(FileName)

            End If

            FileOpen(4, FileName, OpenMode.Output)

            PrintLine(4, "UPV_1GA50_CAL")

            PrintLine(4, CalType)
            ' Same six-decimal invariant format as the other overload, so 0 again gives an empty
            ' third line and the filter path stays on the fourth.
            PrintLine(4, CalValue.ToString("#.######", Globalization.CultureInfo.InvariantCulture))

            If FilterFile <> String.Empty Then

                PrintLine(4, FilterFile)

            End If

            FileClose(4)

        Catch exc As Exception

            FileClose(4)

        End Try

    End Sub

End Class
