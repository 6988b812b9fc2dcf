' Prints envelopes from the rows of the data view dvQ, with a sender block taken from a text box
' and a recipient block built from each row. Preview builds the recipient from the first row only
' and shows it with region outlines. Print rebuilds it for every row and sends one job per row.
' Both routes set the shared fields strFrom, strTo and isJob first, because the PrintPage handler
' reads only those fields, the font and colour fields, and the document's page settings. Printing
' starts through an asynchronous delegate that runs itself on the form's thread, and the
' completion callback re-enables the controls that btnPrint disables.
Imports System.Drawing.Printing
Imports System.Runtime.Remoting.Messaging

Public Class frmEnvPrinter

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Rows to print; the caller must set it before Preview or Print, which read columns 1 to 8 of
    ''' each row.
    ''' </summary>
    Public dvQ As DataView

    Dim strFrom As String
    Dim strTo As String
    ''' <summary>
    ''' False while previewing, so PrintPage also outlines both text regions; True for real jobs,
    ''' which get text only.
    ''' </summary>
    Dim isJob As Boolean = False

    Private prName As String
    ''' <summary>
    ''' Font and colour for both blocks; Load sets them to Label1's font and black, and the font and
    ''' colour dialogs replace them.
    ''' </summary>
    Private ft As Font
    Private clr As Color

    Public Delegate Function PrintEnvelopesDelegate() As Boolean
    ''' <summary>
    ''' Created once per form; PrintEnvelopesComplete gets the delegate back from the IAsyncResult
    ''' to call EndInvoke.
    ''' </summary>
    Private o_MyDelegate As New PrintEnvelopesDelegate(AddressOf PrintEnvelopes)
    Private o_MyCallback As New AsyncCallback(AddressOf PrintEnvelopesComplete)


    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        LoadMyInfo()
        isJob = False
        Dim numPrinters As Integer = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count

        If numPrinters = 0 Then
            MsgBox("This application requires a printer to run!", MsgBoxStyle.Critical, P_ApplicationName)
            Exit Sub
        End If

        Dim ct As Integer = dvQ.Count

        If ct > 0 Then

            ' Recipient block from the first row: column 3 on its own line, columns 1 and 2 joined
            ' by a space, then columns 4 and 5 and the 6, 7, 8 line, each after a line break;
            ' empty columns add nothing.
            strTo = setEntry("", dvQ.Item(0)(3).ToString() & "", vbCrLf)
            strTo = strTo & setEntry("", dvQ.Item(0)(1).ToString() & "", "")
            strTo = strTo & setEntry(" ", dvQ.Item(0)(2).ToString() & "", "")
            strTo = strTo & setEntry(vbCrLf, dvQ.Item(0)(4).ToString() & "", "")
            strTo = strTo & setEntry(vbCrLf, dvQ.Item(0)(5).ToString() & "", "")

            ' This entry always contains the comma, so it is never empty: with columns 6, 7 and 8
            ' all empty it still adds a line break and a comma after trimming.
            strTo = strTo & setEntry(vbCrLf, dvQ.Item(0)(6).ToString() & ", " & dvQ.Item(0)(7).ToString() & " " & dvQ.Item(0)(8).ToString() & "", "")


            Dim printController As New StandardPrintController()
            PrintDocument1.PrintController = printController

            Dim printPreviewDialog As New PrintPreviewDialog()
            printPreviewDialog.Document = PrintDocument1
            printPreviewDialog.ClientSize = New Size(600, 600)

            printPreviewDialog.ShowDialog()

        End If

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Try

            prName = PrintDocument1.PrinterSettings.PrinterName

            Dim lblWidth, lblHspc, lblHeight2, lblWidth2 As Integer
            ' TextBox1 and TextBox2 give two sizes in the same units as the paper size and
            ' margins; non-numeric text throws, which goes to handleError and leaves the page
            ' blank.
            lblWidth = CType(TextBox1.Text, System.Int32)
            lblHspc = CType(TextBox2.Text, System.Int32)

            Dim pgWidth, pgHeight As Double

            ' With Landscape off, pgWidth takes the paper's height and pgHeight its width, so the
            ' layout runs along the long side; Top and Bottom margins are taken from pgWidth, Left
            ' and Right from pgHeight.
            If PrintDocument1.DefaultPageSettings.Landscape Then
                pgWidth = PrintDocument1.DefaultPageSettings.PaperSize.Width
                pgHeight = PrintDocument1.DefaultPageSettings.PaperSize.Height
            Else
                pgHeight = PrintDocument1.DefaultPageSettings.PaperSize.Width
                pgWidth = PrintDocument1.DefaultPageSettings.PaperSize.Height
            End If

            Dim mgTop As Integer = PrintDocument1.DefaultPageSettings.Margins.Top
            Dim mgBottom As Integer = PrintDocument1.DefaultPageSettings.Margins.Bottom
            Dim mgLeft As Integer = PrintDocument1.DefaultPageSettings.Margins.Left
            Dim mgRight As Integer = PrintDocument1.DefaultPageSettings.Margins.Right


            Dim to_pg_x, to_pg_y, from_pg_x, from_pg_y As Integer

            ' Upright layout. Example with Landscape off, 850 by 1100 paper, 100 on each margin,
            ' TextBox1 300 and TextBox2 200: lblWidth2 = (1100-200-300)/2 = 300, to_pg_x =
            ' 1100-100-300 = 700, lblHeight2 = (850-200-200)/2 = 225, from_pg_y = 850-100-225 =
            ' 525, giving regions at (100,100) and (525,700), each 225 by 300.
            If RadioButton1.Checked = True Then
                lblWidth2 = pgWidth - mgTop - mgBottom - lblWidth
                If lblWidth2 < 0 Then Exit Sub
                ' Assigning the Double quotient to an Integer rounds halves to even, so 601 gives
                ' 300.
                lblWidth2 = lblWidth2 / 2

                to_pg_y = mgTop
                to_pg_x = pgWidth - mgBottom - lblWidth2


                lblHeight2 = pgHeight - mgLeft - mgRight - lblHspc
                lblHeight2 = lblHeight2 / 2

                from_pg_x = mgLeft
                from_pg_y = pgHeight - mgRight - lblHeight2


                ' A negative size in either direction makes Exit Sub end the handler, and the page
                ' is left blank.
                If lblHeight2 < 0 Or lblWidth2 < 0 Then Exit Sub

            Else

                ' Rotated layout: TextBox2 is subtracted along pgWidth and TextBox1 along
                ' pgHeight, the reverse of the upright case, and the sender region is measured
                ' from the right margin.
                lblWidth2 = pgWidth - mgTop - mgBottom - lblHspc
                If lblWidth2 < 0 Then Exit Sub
                lblWidth2 = lblWidth2 / 2

                to_pg_y = mgTop
                to_pg_x = pgWidth - mgBottom - lblWidth2


                lblHeight2 = pgHeight - mgLeft - mgRight - lblWidth
                lblHeight2 = lblHeight2 / 2

                from_pg_x = pgHeight - mgRight - lblHeight2
                from_pg_y = mgLeft


                If lblHeight2 < 0 Or lblWidth2 < 0 Then Exit Sub
            End If

            Dim myPen As Pen = New Pen(clr)
            Dim aBrush As SolidBrush = New SolidBrush(clr)

            If isJob = False Then
                ' Sender region uses from_pg_x and to_pg_y, recipient region from_pg_y and
                ' to_pg_x; both are lblHeight2 wide and lblWidth2 high.
                Dim myRectangle As Rectangle = New Rectangle(from_pg_x, to_pg_y, lblHeight2, lblWidth2)
                e.Graphics.DrawRectangle(myPen, myRectangle)

                myRectangle = New Rectangle(from_pg_y, to_pg_x, lblHeight2, lblWidth2)
                e.Graphics.DrawRectangle(myPen, myRectangle)
            End If


            If RadioButton1.Checked = True Then

                Dim myRectangleF As RectangleF = New RectangleF(from_pg_x, to_pg_y, lblHeight2, lblWidth2)
                e.Graphics.DrawString(strFrom, ft, aBrush, myRectangleF)

                myRectangleF = New RectangleF(from_pg_y, to_pg_x, lblHeight2, lblWidth2)
                e.Graphics.DrawString(strTo, ft, aBrush, myRectangleF)

            Else

                ' Moves the origin to the right edge of the sender region and turns it 90 degrees
                ' clockwise, so strFrom reads downward from that corner.
                e.Graphics.TranslateTransform(from_pg_x + lblHeight2, to_pg_y)
                e.Graphics.RotateTransform(90)
                e.Graphics.DrawString(strFrom, ft, aBrush, 0, 0)

                Dim mat As System.Drawing.Drawing2D.MatrixOrder = Drawing2D.MatrixOrder.Append
                e.Graphics.RotateTransform(0)

                ' Append applies this shift after the rotation, in page coordinates, moving the
                ' origin left by lblHeight2 + lblWidth and down by lblWidth2 + lblHspc before
                ' strTo is drawn.
                e.Graphics.TranslateTransform(-lblHeight2 - lblWidth, lblWidth2 + lblHspc, mat)
                e.Graphics.DrawString(strTo, ft, aBrush, 0, 0)

            End If
            myPen.Dispose()
            aBrush.Dispose()

        Catch ex As Exception
            ' Errors are reported with the form and method name after the "|-|" separator.
            handleError(ex.Message & "|-|" & Me.Name & ":PrintDocument1_PrintPage")
        End Try
    End Sub

    ''' <summary>
    ''' Returns prefix, trimmed entry and suffix, or an empty string when entry is empty. Length is
    ''' checked before trimming, so an entry of spaces still yields prefix and suffix. Example:
    ''' setEntry(" ", " ab ", "") gives " ab".
    ''' </summary>
    Function setEntry(ByVal prefix As String, ByVal entry As String, ByVal suffix As String) As String
        Dim myEntry As String = ""
        If entry.Length > 0 Then
            myEntry = prefix & entry.Trim & suffix
        End If
        Return myEntry
    End Function

    Private Sub frmEnvPrinter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ft = Label1.Font
            clr = Drawing.Color.Black
            RadioButton1.Checked = True

        Catch ex As Exception
            handleError(ex.Message & "|-|" & Me.Name & ":frmEnvPrinter_Load")
        End Try
    End Sub

    Sub LoadMyInfo()
        Try
            ' Called at the start of Preview and Print, since PrintPage draws strFrom, not the
            ' text box.
            strFrom = txtMyInfo.Text
        Catch ex As Exception
            handleError(ex.Message & "|-|" & Me.Name & ":LoadMyInfo")
        End Try
    End Sub

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        Try
            Dim fdlg As New FontDialog()
            Dim fresult As DialogResult
            fresult = fdlg.ShowDialog

            ' Cancel keeps the current font.
            If fresult = DialogResult.Cancel Then
                Exit Sub
            End If

            ft = fdlg.Font
        Catch ex As Exception
            handleError(ex.Message & "|-|" & Me.Name & ":btnFont_Click")
        End Try
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        Try
            Dim cdlg As New ColorDialog()
            Dim cresult As DialogResult
            cresult = cdlg.ShowDialog

            ' Cancel keeps the current colour.
            If cresult = DialogResult.Cancel Then
                Exit Sub
            End If

            clr = cdlg.Color
        Catch ex As Exception
            handleError(ex.Message & "|-|" & Me.Name & ":btnColor_Click")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Closes the instance held in P_frmEnvPrinter; the Closing handler below then sets
            ' that reference to Nothing.
            P_frmEnvPrinter.Close()
        Catch ex As Exception
            handleError(ex.Message & "|-|" & Me.Name & ":btnCancel_Click")
        End Try
    End Sub

    Private Sub frmEnvPrinter_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        P_frmEnvPrinter = Nothing
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' The demo check returns before any control is disabled, so no completion callback has to
        ' undo anything.
        If boolDemo = True Then
            MsgBox("Function not allowed in the demo version!  Please purchase a license from http://www.vendor.example.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Information, P_ApplicationName)
            Exit Sub
        End If

        LoadMyInfo()
        ' True hides the region outlines on real output.
        isJob = True
        disableG()
        ' PrintEnvelopes is started on a pool thread. The controls stay disabled until
        ' PrintEnvelopesComplete calls enableG.
        o_MyDelegate.BeginInvoke(o_MyCallback, Nothing)
    End Sub

    ''' <summary>
    ''' Started on a pool thread by btnPrint_Click, it runs itself on the form's thread: its dialogs,
    ''' status bar and cursor, and PrintPage's text boxes, belong to that thread.
    ''' </summary>
    Public Function PrintEnvelopes() As Boolean
        ' Invoke blocks the pool thread until this same function finishes on the form's thread and
        ' passes back its result, which is the default False on every path, as no path sets it.
        If Me.InvokeRequired Then Return Me.Invoke(o_MyDelegate)
        Try

            Dim numPrinters As Integer = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count

            If numPrinters = 0 Then
                MsgBox("This application requires a printer to run!", MsgBoxStyle.Critical, P_ApplicationName)
                Exit Function
            End If

            Dim printDg As New PrintDialog()
            printDg.Document = PrintDocument1
            ' Cancelling ends the function; the completion callback still re-enables the controls.
            If printDg.ShowDialog() = DialogResult.Cancel Then
                Exit Function
            End If

            prName = printDg.PrinterSettings.PrinterName

            ' With this controller, each Print call runs without the progress dialog the default
            ' controller shows.
            Dim printController As New StandardPrintController()
            PrintDocument1.PrintController = printController
            Dim i, ct As Integer


            ct = dvQ.Count


            If ct > 0 Then

                StatusBar1.Panels.Item(0).Text = "Printing...."
                StatusBar1.Refresh()
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' One Print call per row, each a separate one-page job; strTo is rebuilt before
                ' each call because PrintPage reads the field, not the row.
                For i = 0 To ct - 1

                    StatusBar1.Panels.Item(0).Text = "Printing...." & CStr(i + 1) & " of " & CStr(ct)
                    StatusBar1.Refresh()

                    strTo = setEntry("", dvQ.Item(i)(3).ToString() & "", vbCrLf)
                    strTo = strTo & setEntry("", dvQ.Item(i)(1).ToString() & "", "")
                    strTo = strTo & setEntry(" ", dvQ.Item(i)(2).ToString() & "", "")
                    strTo = strTo & setEntry(vbCrLf, dvQ.Item(i)(4).ToString() & "", "")
                    strTo = strTo & setEntry(vbCrLf, dvQ.Item(i)(5).ToString() & "", "")

                    strTo = strTo & setEntry(vbCrLf, dvQ.Item(i)(6).ToString() & ", " & dvQ.Item(i)(7).ToString() & " " & dvQ.Item(i)(8).ToString() & "", "")

                    PrintDocument1.Print()

                Next

                Me.Cursor = System.Windows.Forms.Cursors.Arrow
                StatusBar1.Panels.Item(0).Text = "Ok"
                StatusBar1.Refresh()

            End If

        Catch ex As Exception
            ' A failure stops the loop at that row; the rows before it have already been sent.
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
            StatusBar1.Panels.Item(0).Text = "Error"
            StatusBar1.Refresh()
            handleError(ex.Message & "|-|" & Me.Name & ":btnPrint_Click")
        End Try
    End Function

    Private Sub PrintEnvelopesComplete(ByVal ar As IAsyncResult)
        ' Runs again on the form's thread, which owns the cursor and the controls.
        If Me.InvokeRequired Then
            ' Posts this callback, with the same IAsyncResult, to the form's thread and returns at
            ' once.
            Me.BeginInvoke(o_MyCallback, ar)
            Exit Sub
        End If
        Try
            Dim d As PrintEnvelopesDelegate = CType(CType(ar, AsyncResult).AsyncDelegate, PrintEnvelopesDelegate)
            ' EndInvoke completes the asynchronous call and rethrows any exception from
            ' PrintEnvelopes; it is swallowed here, and enableG runs after the Try either way.
            d.EndInvoke(ar)

            Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Catch ex As Exception

        End Try
        enableG()
    End Sub

    ''' <summary>
    ''' Reverses disableG; called only once printing has finished.
    ''' </summary>
    Public Sub enableG()
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True

        btnPreview.Enabled = True
        btnPrint.Enabled = True
    End Sub

    Public Sub disableG()
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False

        btnPreview.Enabled = False
        btnPrint.Enabled = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Cancel leaves the document's settings as they were.
        Dim pageSetup As New PageSetupDialog()
        pageSetup.Document = PrintDocument1

        Dim pageSetupDialogResult As DialogResult = pageSetup.ShowDialog

        If pageSetupDialogResult = DialogResult.OK Then

            ' PrintPage reads margins and orientation from the document's DefaultPageSettings (a
            ' printer's DefaultPageSettings is a new copy on each read), so the chosen values are
            ' copied there.
            PrintDocument1.DefaultPageSettings.Margins.Top = pageSetup.PageSettings.Margins.Top
            PrintDocument1.DefaultPageSettings.Margins.Bottom = pageSetup.PageSettings.Margins.Bottom
            PrintDocument1.DefaultPageSettings.Margins.Left = pageSetup.PageSettings.Margins.Left
            PrintDocument1.DefaultPageSettings.Margins.Right = pageSetup.PageSettings.Margins.Right
            PrintDocument1.DefaultPageSettings.Landscape = pageSetup.PageSettings.Landscape
        Else
            Exit Sub

        End If
    End Sub
End Class
