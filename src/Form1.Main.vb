Option Explicit On

Imports System.Globalization
Imports System.Threading
Imports System.Math

Partial Public Class Form1
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


	''' <summary>
	''' Windows Forms needs a single-threaded apartment on the UI thread, for the file and folder
	''' dialogs among other things.
	''' </summary>
	<STAThread()> Public Shared Sub Main()
		Application.Run(New Form1)
	End Sub

#End Region


#Region "Constants, Variables, Properties"
	''' <summary>
	''' Form1_Load replaces this default with ApplicationFolder(). UplinkSetupFile below is built
	''' from the default when the form is created, so it does not follow that change.
	''' </summary>
	Dim ProgramDir As String = "C:\Program Files\Bellefen&Prisator\1GA62"
    Shared ReadOnly WorkingDir As String = LocalRoot("D:\UPV\1GA62")

	Dim UplinkSetupFile As String = ProgramDir & IO.Path.DirectorySeparatorChar & "UplinkSetupFile.txt"

	Dim CurrentDirectory As String

	''' <summary>
	''' NaN marks a value not yet calibrated. Any comparison with NaN is False, so test it with
	''' Double.IsNaN.
	''' </summary>
	Dim DecoderCalValue As Double = Double.NaN
	Dim EncoderCalValue As Double = Double.NaN
	Dim MobileInCalValue As Double = Double.NaN
	Dim MobileOutCalValue As Double = Double.NaN

	Dim MobileInCalFileName As String
	Dim MobileOutCalFileName As String
	Dim UplinkIOCalFileName As String

	Dim Result As Integer
	Dim TestNumber As String

	Dim Calib As New CMUCalFunctions
	Dim DelayMeasurement As New DelayMeasurementFunctions
	Dim MobileInCalFilter As String = String.Empty
	Dim MobileOutCalFilter As String = String.Empty

	Dim LimitsFile As String
	Dim XMLData As New TableCollection
	''' <summary>
	''' Field initializers run in declaration order, so XMLData must be declared above these lines.
	''' Tables(name) returns Nothing when no table has that name.
	''' </summary>
	Dim SignalList As TableCollection.SignalDataTable = XMLData.Tables("Signal")
	Dim ResultsList As TableCollection.ResultDataTable = XMLData.Tables("Result")
	Dim StatisticsList As TableCollection.StatisticsDataTable = XMLData.Tables("Statistics")
	Dim DelayResultsList As TableCollection.DelayResultDataTable = XMLData.Tables("DelayResult")
	Dim DelayStatisticsList As TableCollection.DelayStatisticsDataTable = XMLData.Tables("DelayStatistics")

	''' <summary>
	''' WithEvents ties this object's events to handlers marked Handles VolControl. Assigning a new
	''' instance moves the handlers to it.
	''' </summary>
	Dim WithEvents VolControl As New VolumeControl
	Dim CurrentVolume As UShort

	Dim IObytes As Int32
	''' <summary>
	''' In Visual Basic the 2 is the upper bound, so this array holds three bytes, indexes 0 to 2.
	''' </summary>
	Dim SpecialSpeedFactor(2) As Byte
	Dim MinSN As Double = 2.0#
	Dim MonitorControl As Boolean = False
	Dim Abort As Boolean = False
	Dim CloseImmediately As Boolean = False

	Dim WithEvents RPT As New UPVReport
	Dim CurrentPosition As Integer = 0
	Dim DetailsPending As Boolean = False
	Dim RowCount As Integer = 0

	''' <summary>
	''' Every directory starts at WorkingDir until it is changed at run time.
	''' </summary>
	Dim SetupDir As String = WorkingDir
	Dim SignalDir As String = WorkingDir
	Dim CalibDir As String = WorkingDir
	Dim ExportDir As String = WorkingDir
	Dim SignalListDir As String = WorkingDir
	Dim ResultDir As String = WorkingDir
	Dim MOSLimitFile As String = String.Empty
	Dim DelayLimitFile As String = String.Empty

	Dim HasB2 As Boolean = False
	Dim AnalysisSetupFile As String = "SpeechAnalysis_AD.set"
	''' <summary>
	''' The degraded signal playing now. The next one stops it, as on Windows, where a program plays
	''' one sound at a time.
	''' </summary>
	Dim DegradedPlayer As Media.SoundPlayer
#End Region


	Sub New()
		MyBase.New()

		' CultureInfo("") is the invariant culture. It is set before InitializeComponent so values
		' shown from then on use "." as the decimal separator. It affects only this thread.
		Thread.CurrentThread.CurrentCulture = New CultureInfo("") 'Use Invariant Culture settings for calibration displays.

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		' Mono's DataGrid fails to open the result rows of a statistics row that have a table style
		' of their own (it lays the style out before it has rows), and it offers no relation of a
		' table that has a style of its own, so the statistics rows could not be opened at all.
		' There both show in the default columns.
		If Type.GetType("Mono.Runtime") IsNot Nothing Then
			ResultsDataGrid.TableStyles.Remove(DataGridTableStyle2)
			ResultsDataGrid.TableStyles.Remove(DataGridTableStyle5)
			DelayResultDataGrid.TableStyles.Remove(DataGridTableStyle1)
		End If

	End Sub

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' components stays Nothing when the designer added no components that need disposing.
		If disposing AndAlso Not (components Is Nothing) Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

End Class
