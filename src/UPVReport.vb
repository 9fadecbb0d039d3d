Imports System.Drawing.Printing

''' <summary>
''' Prints or previews a report whose pages the owner draws. BeginPrint comes before the first
''' page of every run (a preview and the print started from it are two runs), so the owner resets
''' its position there. PrintPage comes once per page: e.Graphics is the page, e.MarginBounds the
''' area left for the body (above the footer when HasFooter is set), and the owner sets
''' e.HasMorePages while rows remain. The footer carries the page number and the date.
''' </summary>
Public Class UPVReport

    Public Event BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
    Public Event PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)

    Private WithEvents Document As PrintDocument
    Private _Landscape As Boolean = False
    Private _HasFooter As Boolean = False
    Private PageNumber As Integer
    Private FooterFont As New Font("Arial", 8)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property Landscape() As Boolean
        Get
            Return _Landscape
        End Get
        Set(ByVal Value As Boolean)
            _Landscape = Value
        End Set
    End Property

    Public Property HasFooter() As Boolean
        Get
            Return _HasFooter
        End Get
        Set(ByVal Value As Boolean)
            _HasFooter = Value
        End Set
    End Property

    ''' <summary>
    ''' Each run gets a document of its own: under Mono a document once previewed no longer reaches
    ''' the printer. Page settings need a printer, so the orientation is set only here.
    ''' </summary>
    Private Sub NewDocument()
        Document = New PrintDocument
        Document.DefaultPageSettings.Landscape = _Landscape
    End Sub

    Public Sub PrintPreview()
        NewDocument()
        Using Preview As New PrintPreviewDialog
            Preview.Document = Document
            Preview.ShowDialog()
        End Using
    End Sub

    ''' <summary>Lets the user choose a printer; prints there on OK, nothing on Cancel.</summary>
    Public Sub PrintDialog()
        NewDocument()
        Using Dialog As New System.Windows.Forms.PrintDialog
            Dialog.Document = Document
            Dialog.UseEXDialog = True
            If Dialog.ShowDialog() = DialogResult.OK Then
                Document.Print()
            End If
        End Using
    End Sub

    Private Sub Document_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles Document.BeginPrint
        PageNumber = 0
        RaiseEvent BeginPrint(Me, e)
    End Sub

    ' Under Mono each page starts from a copy of the default settings that has lost the orientation.
    Private Sub Document_QueryPageSettings(ByVal sender As Object, ByVal e As QueryPageSettingsEventArgs) Handles Document.QueryPageSettings
        e.PageSettings.Landscape = _Landscape
    End Sub

    Private Sub Document_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles Document.PrintPage
        Dim Margins As Rectangle = e.MarginBounds
        PageNumber += 1
        ' Under Mono a printed page (not a preview) places text in points but lines and clips in
        ' hundredths of an inch; drawn in points throughout, they agree.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Not Document.PrintController.IsPreview Then
            e.Graphics.PageUnit = GraphicsUnit.Point
            Margins = New Rectangle(CInt(Margins.X * 0.72), CInt(Margins.Y * 0.72), CInt(Margins.Width * 0.72), CInt(Margins.Height * 0.72))
        End If
        Dim Body As Rectangle = Margins
        If _HasFooter Then
            Dim FooterHeight As Integer = CInt(FooterFont.GetHeight(e.Graphics)) + 4
            Dim Top As Integer = Margins.Bottom - FooterHeight
            Dim PageText As String = "Page " & PageNumber.ToString()
            e.Graphics.DrawLine(Pens.Black, Margins.Left, Top, Margins.Right, Top)
            e.Graphics.DrawString(Date.Now.ToShortDateString(), FooterFont, Brushes.Black, Margins.Left, Top + 2)
            e.Graphics.DrawString(PageText, FooterFont, Brushes.Black, Margins.Right - e.Graphics.MeasureString(PageText, FooterFont).Width, Top + 2)
            ' The body ends a little above the footer line.
            Body.Height -= FooterHeight + 8
        End If
        Dim PageArgs As New PrintPageEventArgs(e.Graphics, Body, e.PageBounds, e.PageSettings)
        RaiseEvent PrintPage(Me, PageArgs)
        e.HasMorePages = PageArgs.HasMorePages
        e.Cancel = PageArgs.Cancel
    End Sub
End Class
