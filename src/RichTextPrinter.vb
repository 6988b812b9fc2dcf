''' <summary>
''' Prints rich text to a printer, splitting it across as many pages as it needs. Callers first set
''' the layout, printer, margins, rotation and content, then call PrintRichTextContents, which
''' builds a new PrintDocument from those fields and starts printing. Its BeginPrint, PrintPage and
''' EndPrint handlers share m_nFirstCharOnPage, which carries the position reached in the text from
''' one page to the next.
''' </summary>
Public Class RichTextPrinter
    Dim myRichTextBoxEx As New RichTextBoxEx
    Dim boolLandscape As Boolean
    Dim printerName As String
    Dim top As Integer
    Dim bottom As Integer
    Dim left As Integer
    Dim right As Integer
    Dim iPages As Integer
    Dim flipAngle As Single
    Public ReadOnly Property currentPage() As Integer
        Get
            Return iPages
        End Get
    End Property

    Public Property RotateAngle() As Single
        Get
            Return flipAngle
        End Get
        Set(ByVal Value As Single)
            flipAngle = Value
        End Set
    End Property
    Public Sub setLayOut(ByVal strLandscape As String)

        ' The match ignores case, so "True" or "TRUE" gives landscape, and any other text, such as
        ' "yes", gives portrait.
        Select Case strLandscape.ToLower

            Case "true"
                boolLandscape = True
            Case Else
                boolLandscape = False
        End Select

    End Sub

    Public Sub setPrinter(ByVal strPrinter As String)
        printerName = strPrinter
    End Sub

    Public Sub setMarginTop(ByVal strTop As String)
        Try
            ' The margin is in hundredths of an inch, so the fallback of 100 for text that won't
            ' parse is one inch; a margin that is never set stays 0.
            top = Integer.Parse(strTop)
        Catch e As Exception
            top = 100

        End Try
    End Sub

    Public Sub setMarginBottom(ByVal strBottom As String)
        Try
            bottom = Integer.Parse(strBottom)

        Catch e As Exception
            bottom = 100
        End Try
    End Sub
    Public Sub setMarginLeft(ByVal strLeft As String)
        Try
            left = Integer.Parse(strLeft)
        Catch e As Exception
            left = 100

        End Try
    End Sub
    Public Sub setMarginRight(ByVal strRight As String)
        Try
            right = Integer.Parse(strRight)
        Catch e As Exception
            right = 100

        End Try
    End Sub
    Public Sub setContentToPrint(ByVal StrContent As Object)
        Try

            ' If assigning the value as RTF throws, the same value is shown as plain text instead.
            myRichTextBoxEx.Rtf = StrContent
        Catch e As Exception
            myRichTextBoxEx.Text = StrContent
        End Try
    End Sub
    Public Sub PrintRichTextContents()
        Dim pd As System.Drawing.Printing.PrintDocument
        ' StandardPrintController prints without showing a progress dialog.
        Dim myController As New System.Drawing.Printing.StandardPrintController()
        pd = New System.Drawing.Printing.PrintDocument()
        Dim ps As New System.Drawing.Printing.PageSettings
        ps.Landscape = boolLandscape
        ps.Margins.Top = top
        ps.Margins.Bottom = bottom
        ps.Margins.Left = left
        ps.Margins.Right = right
        pd.DefaultPageSettings = ps

        'Specify the printer to user
        If printerName <> "" Then

            ' In VB, Nothing compares equal to "", so an unset name also keeps the default
            ' printer.
            pd.PrinterSettings.PrinterName = printerName
        End If
        'Since we have the controller, apply it to our
        'PrintContoller property
        pd.PrintController = myController
        ' The handlers go on a new PrintDocument on every call, so they are never attached twice.
        AddHandler pd.BeginPrint, AddressOf Me.printDoc_BeginPrint
        AddHandler pd.PrintPage, AddressOf Me.printDoc_PrintPage

        AddHandler pd.EndPrint, AddressOf Me.printDoc_EndPrint
        pd.Print()

    End Sub
    ''' <summary>
    ''' Index of the first character still to print; BeginPrint resets it to 0 at the start of each
    ''' print job.
    ''' </summary>
    Dim m_nFirstCharOnPage As Integer
    Private Sub printDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        m_nFirstCharOnPage = 0
    End Sub

    Private Sub printDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' For a Single, Nothing is 0, so the transform is applied only for a nonzero angle. It
        ' comes first, so that what is drawn below is turned.
        If flipAngle <> Nothing Then
            e.Graphics.RotateTransform(flipAngle)
        End If
        ' FormatRange's result becomes the start of the next page; for example, 5000 characters
        ' with 1800 fitting on page one gives 1800.
        m_nFirstCharOnPage = myRichTextBoxEx.FormatRange(False, e, m_nFirstCharOnPage, myRichTextBoxEx.TextLength)
        If boolDemo = True Then
            e.Graphics.DrawLine(Pens.Black, 100, 0, 100, 1000)
            e.Graphics.DrawLine(Pens.Black, 300, 0, 300, 1000)
            e.Graphics.DrawLine(Pens.Black, 500, 0, 500, 1000)
            e.Graphics.DrawLine(Pens.Black, 700, 0, 700, 1000)
            Dim myFont As New Font("Microsoft Sans Serif", 72)
            Dim myBrush As New SolidBrush(SystemColors.ControlDark)
            e.Graphics.DrawString("DEMO", myFont, myBrush, 250, 200)
            e.Graphics.DrawString("DEMO", myFont, myBrush, 250, 600)
        End If
        ' BeginPrint does not reset this count, so currentPage totals the pages printed by this
        ' instance across all jobs.
        iPages += 1

        ' Printing stops once the next start reaches TextLength; with 1800 < 5000, another page
        ' follows.
        If m_nFirstCharOnPage < myRichTextBoxEx.TextLength Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub

    Private Sub printDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        myRichTextBoxEx.FormatRangeDone()

    End Sub
End Class
