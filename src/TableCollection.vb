Option Strict Off
Option Explicit On

Partial Public Class TableCollection
    Inherits Global.System.Data.DataSet
    
    ''' <summary>
    ''' The dataset is built in one pass: InitClass creates all six tables first and then the two
    ''' relations that look those tables up by name. Both steps run between BeginInit and EndInit,
    ''' so a caller receives empty but fully shaped tables with both relations already in place.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    ''' <summary>
    ''' Both relations are made without constraints, so a result row may carry an identifier that no
    ''' statistics row has, and two statistics rows may share one.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName becomes the root element name when the dataset is written as XML.
        Me.DataSetName = "TableCollection"
        ' The tables are added in a fixed order, so Tables(0) is Signal and Tables(5) is
        ' DelayCheck. Every table must be present before the relations below, which find tables
        ' and columns by name. A misspelled table name makes Tables(...) return Nothing, and a
        ' misspelled column name makes Columns(...) return Nothing; either way this constructor
        ' throws.
        MyBase.Tables.Add(New SignalDataTable)
        MyBase.Tables.Add(New ResultDataTable)
        MyBase.Tables.Add(New StatisticsDataTable)
        MyBase.Tables.Add(New DelayResultDataTable)
        MyBase.Tables.Add(New DelayStatisticsDataTable)
        MyBase.Tables.Add(New DelayCheckDataTable)
        ' The parent is Statistics.AverageIdentifier and the child is Result.AverageIdentifier.
        ' Both are String columns, and a DataRelation requires the two columns to have the same
        ' type. GetChildRows("StatisticsResult") on a statistics row returns each result row whose
        ' identifier equals that row's value. For example, two result rows tagged with the same
        ' identifier both come back.
        Me.Relations.Add(New Global.System.Data.DataRelation("StatisticsResult", Me.Tables("Statistics").Columns("AverageIdentifier"), Me.Tables("Result").Columns("AverageIdentifier"), False))
        ' Delay data follows the same pattern: DelayStatistics.AverageIdentifier is the parent and
        ' DelayResult.AverageIdentifier is the child. The DelayCheck table also has an
        ' AverageIdentifier column, but it is in neither relation, so no relation links its rows
        ' to the other tables.
        Me.Relations.Add(New Global.System.Data.DataRelation("DelayStatisticsDelayResult", Me.Tables("DelayStatistics").Columns("AverageIdentifier"), Me.Tables("DelayResult").Columns("AverageIdentifier"), False))
    End Sub
    
    ''' <summary>
    ''' All four DelayCheck events share this signature. The sender is the DelayCheckDataTable that
    ''' raised the event, and the argument carries the typed row together with the action reported
    ''' by the base DataTable.
    ''' </summary>
    Public Delegate Sub DelayCheckRowChangeEventHandler(ByVal sender As Object, ByVal e As DelayCheckRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class SignalDataTable
        Inherits Global.System.Data.DataTable
        
        ''' <summary>
        ''' The table name is set here, before the table joins the dataset. The dataset and its
        ''' callers find the table only by this exact name, "Signal".
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Signal"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Seven columns, at ordinals 0 to 6. They are created inline and not kept in fields, so
        ''' code reaches them by name, as in row("FolderPath"), or by ordinal. Select and PeakToFS
        ''' are Boolean, Length and Level are Double, and no column has an expression or a default.
        ''' </summary>
        Private Sub InitClass()
            Me.Columns.Add(New Global.System.Data.DataColumn("No", GetType(Integer), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Select", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Name", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Length", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Level", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("PeakToFS", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("FolderPath", GetType(String), Nothing, Global.System.Data.MappingType.Element))
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class ResultDataTable
        Inherits Global.System.Data.DataTable
        
        ''' <summary>
        ''' Builds the Result table, the child side of the StatisticsResult relation. Its columns
        ''' are created inline in InitClass and are not cached in fields.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Result"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' The cast succeeds because NewRowFromBuilder below returns a ResultRow. The new row is
        ''' detached, and every column is DBNull until the caller sets it and adds the row to Rows.
        ''' </summary>
        Public Function NewResultRow() As ResultRow
            Return CType(Me.NewRow,ResultRow)
        End Function
        
        ''' <summary>
        ''' The base DataTable calls this for each row it creates, whether through NewRow or while
        ''' loading data. That is why every row in this table is a ResultRow and the cast in
        ''' NewResultRow holds.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ResultRow(builder)
        End Function
        
        ''' <summary>
        ''' Reports the row class to the base DataTable, which uses it when it builds typed row
        ''' arrays. It must name the same class that NewRowFromBuilder creates.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ResultRow)
        End Function
        
        ''' <summary>
        ''' Twenty-three columns, at ordinals 0 to 22. AverageIdentifier, at ordinal 20, is the
        ''' child column of StatisticsResult, so renaming it or changing its type breaks the
        ''' relation that the dataset's InitClass builds. All other columns are independent values
        ''' with no expressions.
        ''' </summary>
        Private Sub InitClass()
            Me.Columns.Add(New Global.System.Data.DataColumn("No", GetType(Integer), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Measurement", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Band", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Direction", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Signal", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Normalize", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("MOS", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Gain", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Length", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("RefLevel", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("DegLevel", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Attenuation", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("AvgDelay", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("SNRRef", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("SNRDeg", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("RefSpRatio", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("DegSpRatio", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            ' MinDelay, MaxDelay and AvgDelay are independent Double columns. Nothing in this
            ' table keeps MinDelay at or below MaxDelay, or AvgDelay between them.
            Me.Columns.Add(New Global.System.Data.DataColumn("MinDelay", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("MaxDelay", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("DegradedFile", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("AverageIdentifier", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("ElapsedTime", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            ' Time is a Date column and ElapsedTime is a Double. They are stored separately, and
            ' this class derives neither one from the other.
            Me.Columns.Add(New Global.System.Data.DataColumn("Time", GetType(Date), Nothing, Global.System.Data.MappingType.Element))
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class StatisticsDataTable
        Inherits Global.System.Data.DataTable
        
        ''' <summary>
        ''' Builds the Statistics table, the parent side of StatisticsResult. Because of
        ''' NewRowFromBuilder below, rows from NewRow on this table are StatisticsRow objects.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "Statistics"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New StatisticsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(StatisticsRow)
        End Function
        
        ''' <summary>
        ''' Fifteen columns, at ordinals 0 to 14. AverageIdentifier, at ordinal 13, is the parent
        ''' column of StatisticsResult. The relation adds no unique constraint, so if two rows here
        ''' hold the same identifier, each gets the same set of child rows from GetChildRows.
        ''' SignalAverageIdentifier is in no relation.
        ''' </summary>
        Private Sub InitClass()
            Me.Columns.Add(New Global.System.Data.DataColumn("No", GetType(Integer), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Select", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Measurement", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Band", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Direction", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Signal", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Length", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            ' MOSAverage, MOSMax and MOSMin are plain Double columns with no expression. They are
            ' not computed from the Result rows here, so whatever fills this table must supply
            ' them.
            Me.Columns.Add(New Global.System.Data.DataColumn("MOSAverage", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("MOSMax", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("MOSMin", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("DelayAverage", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("DelayMax", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("DelayMin", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("AverageIdentifier", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("SignalAverageIdentifier", GetType(String), Nothing, Global.System.Data.MappingType.Element))
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class DelayResultDataTable
        Inherits Global.System.Data.DataTable
        
        ''' <summary>
        ''' Builds the DelayResult table, the child side of DelayStatisticsDelayResult.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "DelayResult"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' The cast relies on NewRowFromBuilder below returning a DelayResultRow. The row stays
        ''' detached, with every column DBNull, until it is added to Rows.
        ''' </summary>
        Public Function NewDelayResultRow() As DelayResultRow
            Return CType(Me.NewRow,DelayResultRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DelayResultRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DelayResultRow)
        End Function
        
        ''' <summary>
        ''' Twelve columns, at ordinals 0 to 11. AverageIdentifier, at ordinal 10, is the child of
        ''' DelayStatisticsDelayResult. Length and SpeedFactor are Long here, while Result stores
        ''' its Length as Double, so the same name does not mean the same type across tables.
        ''' </summary>
        Private Sub InitClass()
            Me.Columns.Add(New Global.System.Data.DataColumn("No", GetType(Integer), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Direction", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Signal", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Length", GetType(Long), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("SpeedFactor", GetType(Long), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("SubtractDelay", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Time", GetType(Date), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Delay", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("SignalToNoise", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("CrossCorrelationFile", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("AverageIdentifier", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("ElapsedTime", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class DelayStatisticsDataTable
        Inherits Global.System.Data.DataTable
        
        ''' <summary>
        ''' Builds the DelayStatistics table, the parent side of DelayStatisticsDelayResult.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "DelayStatistics"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DelayStatisticsRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DelayStatisticsRow)
        End Function
        
        ''' <summary>
        ''' Fifteen columns, at ordinals 0 to 14. AverageIdentifier, the last column, is the parent
        ''' of DelayStatisticsDelayResult. StartTime, EndTime, the delay columns and the SN columns
        ''' are stored values with no expressions, so they are not computed from DelayResult rows.
        ''' </summary>
        Private Sub InitClass()
            Me.Columns.Add(New Global.System.Data.DataColumn("No", GetType(Integer), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Select", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Direction", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Signal", GetType(String), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("Length", GetType(Long), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("SpeedFactor", GetType(Long), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("SubtractDelay", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("StartTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("EndTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("DelayAverage", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("DelayMax", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("DelayMin", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("SNMax", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("SNMin", GetType(Double), Nothing, Global.System.Data.MappingType.Element))
            Me.Columns.Add(New Global.System.Data.DataColumn("AverageIdentifier", GetType(String), Nothing, Global.System.Data.MappingType.Element))
        End Sub
        
    End Class
    
    Partial Public Class DelayCheckDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        ''' <summary>
        ''' Raised from OnRowChanged after the base DataTable has raised its own RowChanged, so
        ''' handlers of both events see the same committed row.
        ''' </summary>
        Public Event DelayCheckRowChanged As DelayCheckRowChangeEventHandler
        
        ''' <summary>
        ''' Raised from OnRowChanging before the change is committed. An exception thrown by a
        ''' handler propagates out of the call that made the change.
        ''' </summary>
        Public Event DelayCheckRowChanging As DelayCheckRowChangeEventHandler
        
        ''' <summary>
        ''' Raised after deletion. The row is already deleted by then, so reading its current values
        ''' throws; use only its identity or its original version.
        ''' </summary>
        Public Event DelayCheckRowDeleted As DelayCheckRowChangeEventHandler
        
        ''' <summary>
        ''' Raised before deletion, while the row's current values can still be read.
        ''' </summary>
        Public Event DelayCheckRowDeleting As DelayCheckRowChangeEventHandler
        
        ''' <summary>
        ''' Column references cached for the row accessors. InitClass sets them on a new table and
        ''' InitVars sets them again on a clone. Any other table instance must run InitVars first,
        ''' or these stay Nothing.
        ''' </summary>
        Private columnDirection As Global.System.Data.DataColumn
        
        Private columnSignal As Global.System.Data.DataColumn
        
        Private columnCount As Global.System.Data.DataColumn
        
        Private columnLength As Global.System.Data.DataColumn
        
        Private columnSpeedFactor As Global.System.Data.DataColumn
        
        Private columnSubtractDelay As Global.System.Data.DataColumn
        
        Private columnStartTime As Global.System.Data.DataColumn
        
        Private columnEndTime As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' The next four fields form one check: a measured value, its limit, a Boolean enable flag
        ''' and a String verdict. Average and Percentile repeat the same four, with Pct placed
        ''' before Percentile, and TotalVerdict follows them. This class only stores the verdicts;
        ''' it does not compute them.
        ''' </summary>
        Private columnMaximum As Global.System.Data.DataColumn
        
        Private columnMaximumUpperlimit As Global.System.Data.DataColumn
        
        Private columnCheckMaximum As Global.System.Data.DataColumn
        
        Private columnMaximumVerdict As Global.System.Data.DataColumn
        
        Private columnAverage As Global.System.Data.DataColumn
        
        Private columnAverageUpperLimit As Global.System.Data.DataColumn
        
        Private columnCheckAverage As Global.System.Data.DataColumn
        
        Private columnAverageVerdict As Global.System.Data.DataColumn
        
        Private columnPct As Global.System.Data.DataColumn
        
        Private columnPercentile As Global.System.Data.DataColumn
        
        Private columnPercentileUpperLimit As Global.System.Data.DataColumn
        
        Private columnCheckPercentile As Global.System.Data.DataColumn
        
        Private columnPercentileVerdict As Global.System.Data.DataColumn
        
        Private columnTotalVerdict As Global.System.Data.DataColumn
        
        Private columnAverageIdentifier As Global.System.Data.DataColumn
        
        ''' <summary>
        ''' TableName is set first. InitClass then both creates the columns and fills the cached
        ''' fields, so a table built with New needs no InitVars call.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "DelayCheck"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        ''' <summary>
        ''' Each column accessor is Friend and returns its cached field. The row properties pass
        ''' these DataColumn objects to the row indexer, so the values are found by column object
        ''' rather than by name.
        ''' </summary>
        Friend ReadOnly Property DirectionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnDirection
            End Get
        End Property
        
        Friend ReadOnly Property SignalColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSignal
            End Get
        End Property
        
        ''' <summary>
        ''' Count is a Long column. This property returns the same DataColumn object as
        ''' Columns("Count") once InitClass or InitVars has run.
        ''' </summary>
        Friend ReadOnly Property CountColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCount
            End Get
        End Property
        
        Friend ReadOnly Property LengthColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnLength
            End Get
        End Property
        
        Friend ReadOnly Property SpeedFactorColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSpeedFactor
            End Get
        End Property
        
        Friend ReadOnly Property SubtractDelayColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSubtractDelay
            End Get
        End Property
        
        Friend ReadOnly Property StartTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnStartTime
            End Get
        End Property
        
        Friend ReadOnly Property EndTimeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnEndTime
            End Get
        End Property
        
        Friend ReadOnly Property MaximumColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaximum
            End Get
        End Property
        
        ''' <summary>
        ''' The name keeps the lower-case l in "Upperlimit", unlike AverageUpperLimit and
        ''' PercentileUpperLimit. InitClass, InitVars and this property all use that spelling, and
        ''' any code that looks the column up by name should use it as well.
        ''' </summary>
        Friend ReadOnly Property MaximumUpperlimitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaximumUpperlimit
            End Get
        End Property
        
        Friend ReadOnly Property CheckMaximumColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCheckMaximum
            End Get
        End Property
        
        Friend ReadOnly Property MaximumVerdictColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnMaximumVerdict
            End Get
        End Property
        
        ''' <summary>
        ''' Returns the cached field, not a lookup by name. It is only valid after InitClass or
        ''' InitVars has run on this instance.
        ''' </summary>
        Friend ReadOnly Property AverageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAverage
            End Get
        End Property
        
        Friend ReadOnly Property AverageUpperLimitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAverageUpperLimit
            End Get
        End Property
        
        Friend ReadOnly Property CheckAverageColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCheckAverage
            End Get
        End Property
        
        Friend ReadOnly Property AverageVerdictColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAverageVerdict
            End Get
        End Property
        
        ''' <summary>
        ''' Pct is placed directly before Percentile. Both are Double columns, and no code here ties
        ''' one value to the other.
        ''' </summary>
        Friend ReadOnly Property PctColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPct
            End Get
        End Property
        
        Friend ReadOnly Property PercentileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPercentile
            End Get
        End Property
        
        Friend ReadOnly Property PercentileUpperLimitColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPercentileUpperLimit
            End Get
        End Property
        
        Friend ReadOnly Property CheckPercentileColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCheckPercentile
            End Get
        End Property
        
        Friend ReadOnly Property PercentileVerdictColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPercentileVerdict
            End Get
        End Property
        
        Friend ReadOnly Property TotalVerdictColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnTotalVerdict
            End Get
        End Property
        
        ''' <summary>
        ''' AverageIdentifier has the same name as the relation columns in other tables, but this
        ''' table is in no relation, so the value is only stored.
        ''' </summary>
        Friend ReadOnly Property AverageIdentifierColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnAverageIdentifier
            End Get
        End Property
        
        ''' <summary>
        ''' Typed view of Rows(index). An index outside 0 to Rows.Count - 1 throws from the row
        ''' collection. The cast cannot fail, because NewRowFromBuilder only creates DelayCheckRow.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As DelayCheckRow
            Get
                Return CType(Me.Rows(index),DelayCheckRow)
            End Get
        End Property
        
        ''' <summary>
        ''' The row must come from NewDelayCheckRow on this same table. Adding a row that is already
        ''' in a table throws from Rows.Add.
        ''' </summary>
        Public Overloads Sub AddDelayCheckRow(ByVal row As DelayCheckRow)
            ' Rows.Add attaches the row, then raises DelayCheckRowChanging and
            ' DelayCheckRowChanged with the Add action through the overrides further down.
            Me.Rows.Add(row)
        End Sub
        
        ''' <summary>
        ''' The arguments follow column order: Direction goes to ordinal 0, Count to 2, StartTime to
        ''' 6, CheckMaximum to 10, Pct to 16 and AverageIdentifier to 22. The Long, Double, Boolean
        ''' and Date parameters are value types, so this overload never leaves those columns DBNull.
        ''' To keep one of them empty, build the row with NewDelayCheckRow, where every column
        ''' starts as DBNull, and leave that column unset.
        ''' </summary>
        Public Overloads Function AddDelayCheckRow( _
                    ByVal Direction As String,  _
                    ByVal Signal As String,  _
                    ByVal Count As Long,  _
                    ByVal Length As Long,  _
                    ByVal SpeedFactor As Long,  _
                    ByVal SubtractDelay As Double,  _
                    ByVal StartTime As Date,  _
                    ByVal EndTime As Date,  _
                    ByVal Maximum As Double,  _
                    ByVal MaximumUpperlimit As Double,  _
                    ByVal CheckMaximum As Boolean,  _
                    ByVal MaximumVerdict As String,  _
                    ByVal Average As Double,  _
                    ByVal AverageUpperLimit As Double,  _
                    ByVal CheckAverage As Boolean,  _
                    ByVal AverageVerdict As String,  _
                    ByVal Pct As Double,  _
                    ByVal Percentile As Double,  _
                    ByVal PercentileUpperLimit As Double,  _
                    ByVal CheckPercentile As Boolean,  _
                    ByVal PercentileVerdict As String,  _
                    ByVal TotalVerdict As String,  _
                    ByVal AverageIdentifier As String) As DelayCheckRow
            ' A new row starts with every column DBNull. It stays detached until Rows.Add below,
            ' so nothing is raised for it yet.
            Dim rowDelayCheckRow As DelayCheckRow = CType(Me.NewRow,DelayCheckRow)
            ' The values are matched to columns by position, not by name. This order must stay
            ' exactly the same as the Columns.Add order in InitClass: 23 values for 23 columns.
            ' Moving one column shifts every later value into the wrong field. It throws only if a
            ' value cannot be converted to that column's type.
            Dim columnValuesArray() As Object = New Object() {Direction, Signal, Count, Length, SpeedFactor, SubtractDelay, StartTime, EndTime, Maximum, MaximumUpperlimit, CheckMaximum, MaximumVerdict, Average, AverageUpperLimit, CheckAverage, AverageVerdict, Pct, Percentile, PercentileUpperLimit, CheckPercentile, PercentileVerdict, TotalVerdict, AverageIdentifier}
            ' Assigning ItemArray converts each value to its column's DataType. A conversion
            ' failure throws here, before the row is added, so the table is left unchanged.
            rowDelayCheckRow.ItemArray = columnValuesArray
            ' Adding the row attaches it and raises the changing and changed events with the Add
            ' action.
            Me.Rows.Add(rowDelayCheckRow)
            ' The returned row is the same object that Rows now holds. Later property writes
            ' change the table directly and raise events with the Change action.
            Return rowDelayCheckRow
        End Function
        
        ''' <summary>
        ''' Enumerates the untyped Rows collection. Each item is a DelayCheckRow but must be cast by
        ''' the caller. Rows marked deleted are still enumerated, and reading their current values
        ''' throws.
        ''' </summary>
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            ' Because the class implements IEnumerable, For Each can run over the table itself
            ' rather than over table.Rows. The rows come back in their index order in the row
            ' collection.
            Return Me.Rows.GetEnumerator
        End Function
        
        ''' <summary>
        ''' The base Clone copies the schema into a new instance from CreateInstance, but not the
        ''' private column fields. InitVars binds those fields again by column name, or every typed
        ''' accessor on the clone would see Nothing.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DelayCheckDataTable = CType(MyBase.Clone,DelayCheckDataTable)
            cln.InitVars
            Return cln
        End Function
        
        ''' <summary>
        ''' Used by the base class whenever it needs a new table of this type, as in Clone. Without
        ''' this override, clones would be plain DataTable objects and the cast in Clone would fail.
        ''' </summary>
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DelayCheckDataTable
        End Function
        
        ''' <summary>
        ''' Looks each column up by name. If a column is renamed in InitClass, the matching name
        ''' here must change too; otherwise the field silently becomes Nothing rather than throwing.
        ''' </summary>
        Friend Sub InitVars()
            ' The name strings here must match InitClass letter for letter. When no column has the
            ' given name, the failure appears later, as an exception the first time a row accessor
            ' passes the empty field to the row indexer.
            Me.columnDirection = Me.Columns("Direction")
            Me.columnSignal = Me.Columns("Signal")
            Me.columnCount = Me.Columns("Count")
            Me.columnLength = Me.Columns("Length")
            Me.columnSpeedFactor = Me.Columns("SpeedFactor")
            Me.columnSubtractDelay = Me.Columns("SubtractDelay")
            Me.columnStartTime = Me.Columns("StartTime")
            Me.columnEndTime = Me.Columns("EndTime")
            Me.columnMaximum = Me.Columns("Maximum")
            Me.columnMaximumUpperlimit = Me.Columns("MaximumUpperlimit")
            Me.columnCheckMaximum = Me.Columns("CheckMaximum")
            Me.columnMaximumVerdict = Me.Columns("MaximumVerdict")
            Me.columnAverage = Me.Columns("Average")
            Me.columnAverageUpperLimit = Me.Columns("AverageUpperLimit")
            Me.columnCheckAverage = Me.Columns("CheckAverage")
            Me.columnAverageVerdict = Me.Columns("AverageVerdict")
            Me.columnPct = Me.Columns("Pct")
            Me.columnPercentile = Me.Columns("Percentile")
            Me.columnPercentileUpperLimit = Me.Columns("PercentileUpperLimit")
            Me.columnCheckPercentile = Me.Columns("CheckPercentile")
            Me.columnPercentileVerdict = Me.Columns("PercentileVerdict")
            Me.columnTotalVerdict = Me.Columns("TotalVerdict")
            Me.columnAverageIdentifier = Me.Columns("AverageIdentifier")
        End Sub
        
        ''' <summary>
        ''' Defines the schema and the column ordinals. No column has an expression, a default, a
        ''' primary key or a unique constraint, so every column accepts DBNull and duplicate rows
        ''' are allowed. MappingType.Element writes each value as a child element in XML.
        ''' </summary>
        Private Sub InitClass()
            ' Each column is created, stored in its field and then added, so the field and the
            ' entry in Columns are the same object. The Add order fixes ordinals 0 to 22, which
            ' AddDelayCheckRow relies on: Direction is 0, Maximum 8, Average 12, Percentile 17 and
            ' TotalVerdict 21.
            Me.columnDirection = New Global.System.Data.DataColumn("Direction", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnDirection)
            Me.columnSignal = New Global.System.Data.DataColumn("Signal", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSignal)
            ' Count, Length and SpeedFactor are Long here. Length and SpeedFactor have the same
            ' type in DelayResult and DelayStatistics.
            Me.columnCount = New Global.System.Data.DataColumn("Count", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnCount)
            Me.columnLength = New Global.System.Data.DataColumn("Length", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnLength)
            Me.columnSpeedFactor = New Global.System.Data.DataColumn("SpeedFactor", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSpeedFactor)
            Me.columnSubtractDelay = New Global.System.Data.DataColumn("SubtractDelay", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnSubtractDelay)
            ' StartTime and EndTime use the Date type, the same as DelayStatistics.StartTime and
            ' EndTime.
            Me.columnStartTime = New Global.System.Data.DataColumn("StartTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnStartTime)
            Me.columnEndTime = New Global.System.Data.DataColumn("EndTime", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnEndTime)
            Me.columnMaximum = New Global.System.Data.DataColumn("Maximum", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnMaximum)
            Me.columnMaximumUpperlimit = New Global.System.Data.DataColumn("MaximumUpperlimit", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnMaximumUpperlimit)
            Me.columnCheckMaximum = New Global.System.Data.DataColumn("CheckMaximum", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnCheckMaximum)
            Me.columnMaximumVerdict = New Global.System.Data.DataColumn("MaximumVerdict", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnMaximumVerdict)
            Me.columnAverage = New Global.System.Data.DataColumn("Average", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAverage)
            Me.columnAverageUpperLimit = New Global.System.Data.DataColumn("AverageUpperLimit", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAverageUpperLimit)
            Me.columnCheckAverage = New Global.System.Data.DataColumn("CheckAverage", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnCheckAverage)
            Me.columnAverageVerdict = New Global.System.Data.DataColumn("AverageVerdict", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAverageVerdict)
            Me.columnPct = New Global.System.Data.DataColumn("Pct", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPct)
            Me.columnPercentile = New Global.System.Data.DataColumn("Percentile", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPercentile)
            Me.columnPercentileUpperLimit = New Global.System.Data.DataColumn("PercentileUpperLimit", GetType(Double), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPercentileUpperLimit)
            Me.columnCheckPercentile = New Global.System.Data.DataColumn("CheckPercentile", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnCheckPercentile)
            Me.columnPercentileVerdict = New Global.System.Data.DataColumn("PercentileVerdict", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPercentileVerdict)
            Me.columnTotalVerdict = New Global.System.Data.DataColumn("TotalVerdict", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnTotalVerdict)
            Me.columnAverageIdentifier = New Global.System.Data.DataColumn("AverageIdentifier", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnAverageIdentifier)
        End Sub
        
        ''' <summary>
        ''' Returns a detached row with all columns DBNull. It is not part of the table, and raises
        ''' no events, until it is passed to AddDelayCheckRow.
        ''' </summary>
        Public Function NewDelayCheckRow() As DelayCheckRow
            Return CType(Me.NewRow,DelayCheckRow)
        End Function
        
        ''' <summary>
        ''' Makes every row this table creates, including rows made by NewRow and by loading, a
        ''' DelayCheckRow. The casts in Item, AddDelayCheckRow and the event overrides depend on
        ''' this.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New DelayCheckRow(builder)
        End Function
        
        ''' <summary>
        ''' Reports DelayCheckRow to the base DataTable for the typed row arrays it builds. It must
        ''' name the same class that NewRowFromBuilder creates.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(DelayCheckRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The base call comes first so the standard RowChanged event fires before the typed
            ' one. The cast on the next line is safe for the reason given at NewRowFromBuilder.
            MyBase.OnRowChanged(e)
            ' Handlers receive the action in e.Action: Add when a row joins through Rows.Add, and
            ' Change when a property setter writes to an attached row outside an edit opened with
            ' BeginEdit.
            RaiseEvent DelayCheckRowChanged(Me, New DelayCheckRowChangeEvent(CType(e.Row,DelayCheckRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' Same ordering as OnRowChanged: the standard RowChanging handlers run first, then the
            ' typed event.
            MyBase.OnRowChanging(e)
            ' The base handlers run first. If a standard RowChanging handler throws,
            ' MyBase.OnRowChanging does not return and DelayCheckRowChanging is never raised.
            RaiseEvent DelayCheckRowChanging(Me, New DelayCheckRowChangeEvent(CType(e.Row,DelayCheckRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' At this point the row is in the deleted state. The wrapper passes along the same row
            ' object and action that the base event received.
            MyBase.OnRowDeleted(e)
            ' Handlers can still compare the row by reference, for example to drop it from their
            ' own lists. Reading its current values throws at this point.
            RaiseEvent DelayCheckRowDeleted(Me, New DelayCheckRowChangeEvent(CType(e.Row,DelayCheckRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            ' The row's current values can still be read here, before it is marked deleted.
            MyBase.OnRowDeleting(e)
            ' If a standard RowDeleting handler throws, MyBase.OnRowDeleting does not return, so
            ' the typed DelayCheckRowDeleting event is never raised for that row.
            RaiseEvent DelayCheckRowDeleting(Me, New DelayCheckRowChangeEvent(CType(e.Row,DelayCheckRow), e.Action))
        End Sub
        
        ''' <summary>
        ''' Rows.Remove deletes the row and discards it at once, rather than leaving it marked
        ''' deleted for a later AcceptChanges. It raises the deleting and deleted events, and throws
        ''' if the row is not in this table.
        ''' </summary>
        Public Sub RemoveDelayCheckRow(ByVal row As DelayCheckRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class DelayCheckRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Cached once in the constructor so each accessor avoids casting Me.Table on every call.
        ''' </summary>
        Private tableDelayCheck As DelayCheckDataTable
        
        ''' <summary>
        ''' Friend so that rows are only built through the table's NewRowFromBuilder, which
        ''' guarantees the table cast below succeeds.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            ' The builder has already bound the row to its table. Me.Table is therefore a
            ' DelayCheckDataTable here, even while the row is still detached.
            Me.tableDelayCheck = CType(Me.Table,DelayCheckDataTable)
        End Sub
        
        ''' <summary>
        ''' Every typed getter reads through the column fields cached on the table. A DBNull value
        ''' cannot be cast to the property type, so it surfaces as a StrongTypingException. Call the
        ''' matching IsXNull method first for any column that may be empty.
        ''' </summary>
        Public Property Direction() As String
            Get
                Try 
                    ' On a detached row from NewDelayCheckRow every column is still DBNull, so
                    ' this getter throws until Direction has been set.
                    Return CType(Me(Me.tableDelayCheck.DirectionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                ' The value is stored through the DataRow indexer. On an attached row this raises
                ' the changing and changed events with the Change action.
                Me(Me.tableDelayCheck.DirectionColumn) = value
            End Set
        End Property
        
        Public Property Signal() As String
            Get
                Try 
                    Return CType(Me(Me.tableDelayCheck.SignalColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.SignalColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' Count, Length and SpeedFactor are Long columns. A value outside the Long range fails
        ''' when it is assigned, not when it is read.
        ''' </summary>
        Public Property Count() As Long
            Get
                Try 
                    ' CType unboxes the stored Long. For example, a Count set to 120 reads back as
                    ' 120. If the column holds DBNull, the conversion throws InvalidCastException,
                    ' and the Catch wraps it in a StrongTypingException with the original as the
                    ' inner exception.
                    Return CType(Me(Me.tableDelayCheck.CountColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.CountColumn) = value
            End Set
        End Property
        
        Public Property Length() As Long
            Get
                Try 
                    Return CType(Me(Me.tableDelayCheck.LengthColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.LengthColumn) = value
            End Set
        End Property
        
        Public Property SpeedFactor() As Long
            Get
                Try 
                    Return CType(Me(Me.tableDelayCheck.SpeedFactorColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.SpeedFactorColumn) = value
            End Set
        End Property
        
        Public Property SubtractDelay() As Double
            Get
                Try 
                    ' A Double column stores the value as given, so NaN and infinity are accepted.
                    ' Nothing here limits the range of SubtractDelay.
                    Return CType(Me(Me.tableDelayCheck.SubtractDelayColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.SubtractDelayColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' StartTime and EndTime are separate Date columns. Nothing in this table requires EndTime
        ''' to be later than StartTime.
        ''' </summary>
        Public Property StartTime() As Date
            Get
                Try 
                    ' A stored Date comes back unchanged. DBNull here means StartTime was never
                    ' set, or was cleared by SetStartTimeNull.
                    Return CType(Me(Me.tableDelayCheck.StartTimeColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.StartTimeColumn) = value
            End Set
        End Property
        
        Public Property EndTime() As Date
            Get
                Try 
                    Return CType(Me(Me.tableDelayCheck.EndTimeColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.EndTimeColumn) = value
            End Set
        End Property
        
        Public Property Maximum() As Double
            Get
                Try 
                    ' No getter compares Maximum with MaximumUpperlimit. A row holding 180 and 150
                    ' is stored as it is, whatever MaximumVerdict says.
                    Return CType(Me(Me.tableDelayCheck.MaximumColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.MaximumColumn) = value
            End Set
        End Property
        
        Public Property MaximumUpperlimit() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDelayCheck.MaximumUpperlimitColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.MaximumUpperlimitColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' For an enabled flag that was never set, this getter throws rather than returning False.
        ''' Test IsCheckMaximumNull when the flag may be empty.
        ''' </summary>
        Public Property CheckMaximum() As Boolean
            Get
                Try 
                    ' A stored Boolean passes through CType unchanged. Only DBNull reaches the
                    ' Catch, so an unset flag throws instead of reading as False.
                    Return CType(Me(Me.tableDelayCheck.CheckMaximumColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.CheckMaximumColumn) = value
            End Set
        End Property
        
        Public Property MaximumVerdict() As String
            Get
                Try 
                    ' The verdict is free text in a String column. An empty string is a value and
                    ' not DBNull, so IsMaximumVerdictNull returns False for it.
                    Return CType(Me(Me.tableDelayCheck.MaximumVerdictColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.MaximumVerdictColumn) = value
            End Set
        End Property
        
        Public Property Average() As Double
            Get
                Try 
                    ' Average is read in the same way as Maximum. Its limit, flag and verdict are
                    ' separate columns, and none of them is checked here.
                    Return CType(Me(Me.tableDelayCheck.AverageColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.AverageColumn) = value
            End Set
        End Property
        
        Public Property AverageUpperLimit() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDelayCheck.AverageUpperLimitColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.AverageUpperLimitColumn) = value
            End Set
        End Property
        
        Public Property CheckAverage() As Boolean
            Get
                Try 
                    ' Like CheckMaximum, a CheckAverage flag that was never written throws from
                    ' this getter instead of returning False.
                    Return CType(Me(Me.tableDelayCheck.CheckAverageColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.CheckAverageColumn) = value
            End Set
        End Property
        
        Public Property AverageVerdict() As String
            Get
                Try 
                    Return CType(Me(Me.tableDelayCheck.AverageVerdictColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.AverageVerdictColumn) = value
            End Set
        End Property
        
        Public Property Pct() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDelayCheck.PctColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.PctColumn) = value
            End Set
        End Property
        
        Public Property Percentile() As Double
            Get
                Try 
                    ' Percentile is stored independently of Pct and of PercentileUpperLimit.
                    ' Reading one of them never reads or changes the others.
                    Return CType(Me(Me.tableDelayCheck.PercentileColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.PercentileColumn) = value
            End Set
        End Property
        
        Public Property PercentileUpperLimit() As Double
            Get
                Try 
                    Return CType(Me(Me.tableDelayCheck.PercentileUpperLimitColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.PercentileUpperLimitColumn) = value
            End Set
        End Property
        
        Public Property CheckPercentile() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableDelayCheck.CheckPercentileColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.CheckPercentileColumn) = value
            End Set
        End Property
        
        Public Property PercentileVerdict() As String
            Get
                Try 
                    Return CType(Me(Me.tableDelayCheck.PercentileVerdictColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.PercentileVerdictColumn) = value
            End Set
        End Property
        
        Public Property TotalVerdict() As String
            Get
                Try 
                    ' TotalVerdict is stored on its own. Nothing here combines MaximumVerdict,
                    ' AverageVerdict and PercentileVerdict into it.
                    Return CType(Me(Me.tableDelayCheck.TotalVerdictColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.TotalVerdictColumn) = value
            End Set
        End Property
        
        Public Property AverageIdentifier() As String
            Get
                Try 
                    ' On a row added through AddDelayCheckRow, this holds the last argument of
                    ' that call.
                    Return CType(Me(Me.tableDelayCheck.AverageIdentifierColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDelayCheck.AverageIdentifierColumn) = value
            End Set
        End Property
        
        ''' <summary>
        ''' The only way to test for empty before reading: the property getters throw on DBNull
        ''' instead of returning a default.
        ''' </summary>
        Public Function IsDirectionNull() As Boolean
            Return Me.IsNull(Me.tableDelayCheck.DirectionColumn)
        End Function
        
        ''' <summary>
        ''' Writes DBNull through the indexer, so this raises the same row events as a normal set.
        ''' After this, the Direction getter throws until a value is written again.
        ''' </summary>
        Public Sub SetDirectionNull()
            Me(Me.tableDelayCheck.DirectionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsSignalNull() As Boolean
            ' IsNull reads the row's current values, so like the getters it cannot be used on a
            ' row that is already marked deleted.
            Return Me.IsNull(Me.tableDelayCheck.SignalColumn)
        End Function
        
        Public Sub SetSignalNull()
            Me(Me.tableDelayCheck.SignalColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCountNull() As Boolean
            ' IsNull checks for DBNull only. A Count of 0 is a value, so this returns False for
            ' it.
            Return Me.IsNull(Me.tableDelayCheck.CountColumn)
        End Function
        
        Public Sub SetCountNull()
            ' After this call, IsCountNull returns True and the Count getter throws
            ' StrongTypingException until a new value is written.
            Me(Me.tableDelayCheck.CountColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsLengthNull() As Boolean
            Return Me.IsNull(Me.tableDelayCheck.LengthColumn)
        End Function
        
        Public Sub SetLengthNull()
            Me(Me.tableDelayCheck.LengthColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsSpeedFactorNull() As Boolean
            Return Me.IsNull(Me.tableDelayCheck.SpeedFactorColumn)
        End Function
        
        Public Sub SetSpeedFactorNull()
            Me(Me.tableDelayCheck.SpeedFactorColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsSubtractDelayNull() As Boolean
            Return Me.IsNull(Me.tableDelayCheck.SubtractDelayColumn)
        End Function
        
        Public Sub SetSubtractDelayNull()
            Me(Me.tableDelayCheck.SubtractDelayColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsStartTimeNull() As Boolean
            ' On a fresh row from NewDelayCheckRow this returns True until StartTime is written.
            Return Me.IsNull(Me.tableDelayCheck.StartTimeColumn)
        End Function
        
        Public Sub SetStartTimeNull()
            ' Clears only StartTime. EndTime keeps its value, because the two columns are
            ' independent.
            Me(Me.tableDelayCheck.StartTimeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsEndTimeNull() As Boolean
            Return Me.IsNull(Me.tableDelayCheck.EndTimeColumn)
        End Function
        
        Public Sub SetEndTimeNull()
            Me(Me.tableDelayCheck.EndTimeColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Maximum, Average and Percentile may each be empty independently of their upper limit,
        ''' enable flag and verdict. Check each column on its own.
        ''' </summary>
        Public Function IsMaximumNull() As Boolean
            Return Me.IsNull(Me.tableDelayCheck.MaximumColumn)
        End Function
        
        Public Sub SetMaximumNull()
            Me(Me.tableDelayCheck.MaximumColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsMaximumUpperlimitNull() As Boolean
            ' The limit can be empty while Maximum holds a value, and the other way round. Test
            ' each one before reading it.
            Return Me.IsNull(Me.tableDelayCheck.MaximumUpperlimitColumn)
        End Function
        
        Public Sub SetMaximumUpperlimitNull()
            Me(Me.tableDelayCheck.MaximumUpperlimitColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCheckMaximumNull() As Boolean
            ' Test this before reading CheckMaximum on any row where the flag may not have been
            ' written.
            Return Me.IsNull(Me.tableDelayCheck.CheckMaximumColumn)
        End Function
        
        Public Sub SetCheckMaximumNull()
            ' Clearing the flag makes the CheckMaximum getter throw. It does not set the flag to
            ' False.
            Me(Me.tableDelayCheck.CheckMaximumColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsMaximumVerdictNull() As Boolean
            ' Returns False for an empty verdict string, because only DBNull counts as null.
            Return Me.IsNull(Me.tableDelayCheck.MaximumVerdictColumn)
        End Function
        
        Public Sub SetMaximumVerdictNull()
            Me(Me.tableDelayCheck.MaximumVerdictColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAverageNull() As Boolean
            ' True on a fresh row, and after SetAverageNull, until Average is written again.
            Return Me.IsNull(Me.tableDelayCheck.AverageColumn)
        End Function
        
        Public Sub SetAverageNull()
            Me(Me.tableDelayCheck.AverageColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAverageUpperLimitNull() As Boolean
            Return Me.IsNull(Me.tableDelayCheck.AverageUpperLimitColumn)
        End Function
        
        Public Sub SetAverageUpperLimitNull()
            Me(Me.tableDelayCheck.AverageUpperLimitColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsCheckAverageNull() As Boolean
            ' The same test as IsCheckMaximumNull, applied to the average enable flag.
            Return Me.IsNull(Me.tableDelayCheck.CheckAverageColumn)
        End Function
        
        Public Sub SetCheckAverageNull()
            Me(Me.tableDelayCheck.CheckAverageColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsAverageVerdictNull() As Boolean
            ' Only DBNull gives True. Any stored verdict text, even an empty one, gives False.
            Return Me.IsNull(Me.tableDelayCheck.AverageVerdictColumn)
        End Function
        
        Public Sub SetAverageVerdictNull()
            Me(Me.tableDelayCheck.AverageVerdictColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPctNull() As Boolean
            ' True until Pct is written. Percentile keeps its own state whatever this returns.
            Return Me.IsNull(Me.tableDelayCheck.PctColumn)
        End Function
        
        Public Sub SetPctNull()
            ' Writes DBNull to Pct only. Percentile and its limit keep their values.
            Me(Me.tableDelayCheck.PctColumn) = Global.System.Convert.DBNull
        End Sub
        
        ''' <summary>
        ''' Pct and Percentile are separate columns, each with its own null test and setter.
        ''' </summary>
        Public Function IsPercentileNull() As Boolean
            Return Me.IsNull(Me.tableDelayCheck.PercentileColumn)
        End Function
        
        Public Sub SetPercentileNull()
            ' After this call, the Percentile getter throws until a value is stored again, while
            ' Pct keeps its value.
            Me(Me.tableDelayCheck.PercentileColumn) = Global.System.Convert.DBNull
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class ResultRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Called from ResultDataTable.NewRowFromBuilder. Because it is Friend, code outside the
        ''' assembly cannot build a ResultRow directly.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class StatisticsRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Called from StatisticsDataTable.NewRowFromBuilder for each row that table creates.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class DelayResultRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Called from DelayResultDataTable.NewRowFromBuilder, which is also what NewDelayResultRow
        ''' relies on for its cast.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class DelayStatisticsRow
        Inherits Global.System.Data.DataRow
        
        ''' <summary>
        ''' Called from DelayStatisticsDataTable.NewRowFromBuilder for each row that table creates.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
        End Sub
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Public Class DelayCheckRowChangeEvent
        Inherits Global.System.EventArgs
        
        ''' <summary>
        ''' Holds a reference to the same row object that the table holds, not a copy.
        ''' </summary>
        Private eventRow As DelayCheckRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        ''' <summary>
        ''' Both values are stored once here. The read-only properties below only return them, so a
        ''' handler cannot change the arguments that later handlers see.
        ''' </summary>
        Public Sub New(ByVal row As DelayCheckRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As DelayCheckRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        ''' <summary>
        ''' The DataRowAction that the base DataTable reported, such as Add, Change or Delete,
        ''' passed through unchanged.
        ''' </summary>
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
        
    End Class
    
End Class
