' Prints text labels from the records in dvQ onto sheets laid out as a grid of Columns by Rows
' cells. Choosing a saved layout from tbl_labels loads its page size, margins, orientation, grid
' size, spacing and padding into fields and form controls, and the page setup dialog can then
' override size, margins and orientation. Preview and Print both call SetVariables to check the
' input and compute the canvas and label sizes. They then fill labelTexts with one formatted
' string per record, and the PrintPage handler draws labelTexts into the grid, one sheet per Print
' call.
Imports System.Drawing.Printing

Public Class frmLabelPrinter

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	''' <summary>
	''' Only the first RowsPage records go into labelTexts here, because the outer loop runs once
	''' with m = 0, so the preview shows a single sheet.
	''' </summary>
	Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
		If boolDemo Then
			MsgBox("Function not allowed in the demo version!  Please purchase a license from http://www.quavotia.example.", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, P_ApplicationName)
			Exit Sub
		End If

		Dim r As String
		Dim prnCount As Integer = PrinterSettings.InstalledPrinters.Count
		Dim RowsPage As Integer
		Dim iNums As Integer
		If prnCount = 0 Then
			MsgBox("This application requires a printer to run!", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, P_ApplicationName)
			Exit Sub
		End If
		r = SetVariables()
		If r = "ok" Then
			Dim rCount As Integer = dvQ.Count
			RowsPage = Columns * Rows
			If rCount > 0 Then
				If rCount > RowsPage Then
					' CType rounds to the nearest integer, with ties going to even, so the next
					' line adds a sheet only when rounding went down. For example, 65 records at
					' 30 per sheet gives 2.17, which rounds to 2, and since 60 < 65 the count
					' becomes 3. With 45 records, 1.5 rounds to 2, and 60 >= 45 keeps it at 2.
					iNums = CType(rCount / RowsPage, Integer)
					If iNums * RowsPage < rCount Then iNums = iNums + 1
					Dim m As Integer, n As Integer
					Dim strE As String
					For m = 0 To 0
						labelTexts.Clear()
						Dim l1 As Integer = (m * RowsPage)
						Dim l2 As Integer = (m * RowsPage + RowsPage - 1)
						Dim p As Integer
						For p = l1 To l2
							If (p > rCount - 1) Then Exit For
							' The label is built as field 3 on its own line, then fields 1 and 2
							' joined by a space, then fields 4 and 5 on separate lines, then "6, 7
							' 8". setEntry drops an empty field together with its prefix and
							' suffix. The last part always contains ", ", so that line is never
							' dropped.
							strE = setEntry("", dvQ.Item(p).Item(3).ToString & "", vbNewLine)
							strE = strE & setEntry("", dvQ.Item(p).Item(1).ToString & "", "")
							strE = strE & setEntry(" ", dvQ.Item(p).Item(2).ToString & "", "")
							strE = strE & setEntry(vbNewLine, dvQ.Item(p).Item(4).ToString & "", "")
							strE = strE & setEntry(vbNewLine, dvQ.Item(p).Item(5).ToString & "", "")
							strE = strE & setEntry(vbNewLine, dvQ.Item(p).Item(6).ToString & ", " & _
							  dvQ.Item(p).Item(7).ToString & " " & dvQ.Item(p).Item(8).ToString, "")
							labelTexts.Add(strE)
						Next
					Next
				Else
					' All records fit on one sheet, so every record goes into labelTexts.
					labelTexts.Clear()
					Dim strE As String
					Dim i4 As Integer
					For i4 = 0 To rCount - 1
						strE = setEntry("", dvQ.Item(i4).Item(3).ToString & "", vbNewLine)
						strE = strE & setEntry("", dvQ.Item(i4).Item(1).ToString & "", "")
						strE = strE & setEntry(" ", dvQ.Item(i4).Item(2).ToString & "", "")
						strE = strE & setEntry(vbNewLine, dvQ.Item(i4).Item(4).ToString & "", "")
						strE = strE & setEntry(vbNewLine, dvQ.Item(i4).Item(5).ToString & "", "")
						strE = strE & setEntry(vbNewLine, dvQ.Item(i4).Item(6).ToString & ", " & _
						  dvQ.Item(i4).Item(7).ToString & " " & dvQ.Item(i4).Item(8).ToString, "")
						labelTexts.Add(strE)
					Next
				End If
			End If
			' The orientation must match the one SetVariables assumed when it chose which page
			' dimension is the width.
			PrintDocument1.DefaultPageSettings.Landscape = CType(Landscape, Boolean)
			PrintPreviewDialog1.Document = PrintDocument1
			PrintPreviewDialog1.ClientSize = New System.Drawing.Size(600, 600)
			PrintPreviewDialog1.ShowDialog()
		End If
	End Sub

	''' <summary>
	''' Returns "ok" only when the page, grid, spacing and padding produce positive-sized label
	''' cells. Any other outcome shows a message, or reports the exception, and returns "".
	''' PrintPage reads the Columns, Rows, labelW, labelH, padding and spacing values set here.
	''' </summary>
	Public Function SetVariables() As String
		Try
			' In landscape the paper height becomes the usable width, so the two dimensions swap.
			If CType(Landscape, Boolean) = True Then
				' rotated page
				canvasW = nHeight - marginLeft - marginRight
				canvasH = nWidth - marginTop - marginBottom
			Else
				' normal page
				canvasW = nWidth - marginLeft - marginRight
				canvasH = nHeight - marginTop - marginBottom
			End If
			' Example with the first seeded layout: 850 - 3 - 38 gives a canvasW of 809, and 1100
			' - 38 - 65 gives a canvasH of 997.
			If canvasW < 100 Then
				MsgBox("The page width is too small!", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, P_ApplicationName)
				Return ""
			End If
			If canvasH < 100 Then
				MsgBox("The page height is too small!", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, P_ApplicationName)
				Return ""
			End If
			' An empty or non-numeric combo text makes this conversion throw, and the Catch then
			' returns "".
			Columns = CType(cmbColums.Text, Integer)
			Rows = CType(cmbRows.Text, Integer)

			lPaddingL = getIntegerValue(txtLeft.Text)
			lPaddingR = getIntegerValue(txtRight.Text)
			lPaddingT = getIntegerValue(txtTop.Text)
			lPaddingB = getIntegerValue(txtBottom.Text)

			marginV = getIntegerValue(txtVertical.Text)
			marginH = getIntegerValue(txtHorizontal.Text)

			If (lPaddingL < 0 Or lPaddingR < 0 Or lPaddingT < 0 Or lPaddingB < 0 Or _
				  marginV < 0 Or marginH < 0) Then
				MsgBox("All values should be 0 or greater!", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, P_ApplicationName)
				Return ""
			End If
			' This is the total space taken by the gaps between labels. With 3 columns and a
			' spacing of 13, paramV = 2 * 13 = 26.
			paramV = (Columns - 1) * marginV
			paramH = (Rows - 1) * marginH

			' Continuing the example, labelW = (809 - 26) / 3 = 261 and labelH = 997 / 10 = 99.7,
			' which rounds to 100.
			labelH = CType((canvasH - paramH) / Rows, Integer)
			labelW = CType((canvasW - paramV) / Columns, Integer)


			' The padding must fit inside a label, so that the text rectangle in PrintPage has a
			' size of zero or more.
			If (labelH < lPaddingT + lPaddingB) Then
				MsgBox("The Label height is too small or padding values are too big!", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, P_ApplicationName)
				Return ""
			End If

			If (labelW < lPaddingL + lPaddingR) Then
				MsgBox("The Label width is too small or padding values are too big!", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, P_ApplicationName)
				Return ""
			End If

			Return "ok"
		Catch ex As Exception
			handleError(ex.Message & "|-|" & Me.Name & ":SetVariables")
			Return ""
		End Try
	End Function

	''' <summary>
	''' Opens the page setup dialog preset with the current margins, orientation and matching paper
	''' size, and copies back what the user accepts.
	''' </summary>
	Private Sub btnPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPage.Click
		Dim prnCount As Integer
		Try
			prnCount = PrinterSettings.InstalledPrinters.Count
		Catch ex As Exception
			prnCount = 0
		End Try

		If prnCount = 0 Then
			MsgBox("This function requires a printer to run!", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, P_ApplicationName)
			Exit Sub
		End If
		Try
			Dim cnt As Integer, height As Integer, width As Integer, papName As String
			Dim rc As DialogResult
			' A new PrinterSettings describes the default printer, so the paper list comes from
			' that printer.
			Dim prnSetting As New PrinterSettings
			Dim prnDocSetting As New PageSettings(prnSetting)
			prnDocSetting.Margins.Top = marginTop
			prnDocSetting.Margins.Bottom = marginBottom
			prnDocSetting.Margins.Left = marginLeft
			prnDocSetting.Margins.Right = marginRight
			prnDocSetting.Landscape = CType(Landscape, Boolean)
			Dim prnSize As PaperSize
			' cnt stays in step with the For Each position. Every size equal to the stored width
			' and height is assigned, so the last match wins. When nothing matches, the default
			' paper size stays.
			For Each prnSize In prnSetting.PaperSizes
				height = prnSize.Height
				width = prnSize.Width
				If (height = nHeight And width = nWidth) Then
					prnDocSetting.PaperSize = prnSetting.PaperSizes(cnt)
				End If
				cnt = cnt + 1
			Next

			PageSetupDialog1.PageSettings = prnDocSetting
			PageSetupDialog1.PrinterSettings = prnSetting
			rc = PageSetupDialog1.ShowDialog()
			' Cancel leaves the fields unchanged. Accepted values live only in the fields, and the
			' next cmbLblType selection overwrites them.
			If rc = DialogResult.OK Then
				' Assigning a Boolean to this String field stores "True" or "False", the same form
				' cmbLblType_SelectedIndexChanged writes.
				Landscape = PageSetupDialog1.PageSettings.Landscape
				nWidth = PageSetupDialog1.PageSettings.PaperSize.Width
				nHeight = PageSetupDialog1.PageSettings.PaperSize.Height

				marginTop = PageSetupDialog1.PageSettings.Margins.Top
				marginBottom = PageSetupDialog1.PageSettings.Margins.Bottom
				marginLeft = PageSetupDialog1.PageSettings.Margins.Left
				marginRight = PageSetupDialog1.PageSettings.Margins.Right
			End If

		Catch ex As Exception
			handleError(ex.Message & "|-|" & Me.Name & ":btnPage_Click")
		End Try
	End Sub

	''' <summary>
	''' Draws one sheet of Columns x Rows labels from labelTexts. SetVariables must have run
	''' first to set the geometry.
	''' </summary>
	Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
		Try
			' Each array is declared with upper bound Columns or Rows, so it has one more element
			' than the loops below fill.
			Dim HLine(Columns), VLine(Rows) As Integer

			Dim j, k, L As Integer
			For j = 0 To Columns - 1
				' The left edge of column j is marginLeft + j * (labelW + marginV). In the
				' example, column 1 starts at 3 + 261 + 13 = 277.
				HLine(j) = marginLeft + labelW * j + marginV * j
			Next
			For j = 0 To Rows - 1
				VLine(j) = marginTop + labelH * j + marginH * j
			Next
			Dim backBrush As New SolidBrush(clr)
			Dim cnt As Integer
			Dim eCount As Integer = labelTexts.Count
			' Cells fill left to right, then down, in the order entries were added. Cells past
			' the end of labelTexts stay blank.
			For L = 0 To Rows - 1
				For k = 0 To Columns - 1
					' The text rectangle is the cell inset by the padding. For example, column 1
					' with padding 6 starts at 283 and is 261 - 12 = 249 wide.
					Dim rf As RectangleF = New System.Drawing.RectangleF(HLine(k) + lPaddingL, VLine(L) + lPaddingT, labelW - lPaddingL - lPaddingR, labelH - lPaddingT - lPaddingB)
					If cnt < eCount Then
						Dim lText As String = labelTexts.Item(cnt).ToString
						' DrawString wraps the text within rf.
						e.Graphics.DrawString(lText, ft, backBrush, rf)
					End If
					cnt = cnt + 1
				Next
			Next
			backBrush.Dispose()
		Catch ex As Exception
			handleError(ex.Message & "|-|" & Me.Name & ":PrintDocument1_PrintPage")
		End Try

	End Sub

	''' <summary>
	''' Length is tested before Trim, so a whitespace-only entry still returns prefix &amp; suffix.
	''' For example, setEntry(" ", " Smith ", "") returns " Smith".
	''' </summary>
	Public Function setEntry(ByVal prefix As String, ByVal entry As String, ByVal suffix As String) As String
		Dim outString As String = ""
		If entry.Length > 0 Then outString = prefix & entry.Trim & suffix
		Return outString
	End Function


	''' <summary>
	''' formatOldDatabase runs before any read of tbl_labels. isloaded is set before loadEntries so
	''' that the SelectedIndex change made there runs cmbLblType_SelectedIndexChanged and loads the
	''' first layout.
	''' </summary>
	Private Sub frmLabelPrinter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			formatOldDatabase()
			isloaded = True
			loadEntries()
			' These defaults apply until btnFont or btnColor replaces them.
			ft = Me.Label1.Font
			clr = Color.Black
			Dim c As Integer = cmbLblType.Items.Count
			If c < 1 Then
				MsgBox("You do not have any saved labels!", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, P_ApplicationName)
				Me.Close()
			End If
		Catch ex As Exception
			handleError(ex.Message & "|-|" & Me.Name & ":frmLabelPrinter_Load")
		End Try
	End Sub


	''' <summary>
	''' Holds label ids as strings, in the same order as the cmbLblType items, so a combo index maps
	''' directly to an id.
	''' </summary>
	Dim arrIds As New ArrayList
	''' <summary>
	''' Keeps cmbLblType_SelectedIndexChanged from querying before Load has prepared the table.
	''' </summary>
	Dim isloaded As Boolean = False
	''' <summary>
	''' Holds the records to print, read by column position 1 through 8. It is assigned from outside
	''' this form before Preview or Print is used.
	''' </summary>
	Public dvQ As System.Data.DataView
	Dim prName As String
	''' <summary>
	''' Paper width and height, in the units PaperSize uses, taken from the chosen layout or the
	''' page setup dialog.
	''' </summary>
	Dim nWidth As Double
	Dim nHeight As Double
	Dim marginTop As Double
	Dim marginBottom As Double
	Dim marginLeft As Double
	Dim marginRight As Double
	''' <summary>
	''' Stored as "True" or "False" and converted with CType wherever a Boolean is needed.
	''' </summary>
	Dim Landscape As String
	Dim ft As Font
	Dim clr As Color
	Dim Columns As Integer
	Dim Rows As Integer

	''' <summary>
	''' Holds the printable area inside the page margins, computed by SetVariables.
	''' </summary>
	Dim canvasW As Integer
	Dim canvasH As Integer

	''' <summary>
	''' Holds the inner padding between a label's edge and its text.
	''' </summary>
	Dim lPaddingL As Integer
	Dim lPaddingT As Integer
	Dim lPaddingR As Integer
	Dim lPaddingB As Integer

	' marginV horizontal spacing between 2 labels
	' marginH vertical spacing between 2 labels

	Dim marginV As Integer
	Dim marginH As Integer

	Dim labelH As Integer
	Dim labelW As Integer
	''' <summary>
	''' Holds the total gap width across a row and the total gap height down a column.
	''' </summary>
	Dim paramV As Integer
	Dim paramH As Integer

	''' <summary>
	''' Fills the layout combo and arrIds from tbl_labels, then offers 1 to 4 columns and 1 to 15
	''' rows.
	''' </summary>
	Public Sub loadEntries()
		Try
			cmbLblType.Items.Clear()
			arrIds.Clear()
			Dim strId, strName As String
			Dim dvL As System.Data.DataView = returnDataView("SELECT id, name FROM tbl_labels", conStr)
			If Not dvL Is Nothing Then
				Dim cnt As Integer = dvL.Count
				If cnt > 0 Then
					Dim j As Integer
					For j = 0 To cnt - 1
						strId = dvL.Item(j).Item(0).ToString
						strName = dvL.Item(j).Item(1).ToString
						arrIds.Add(strId)
						cmbLblType.Items.Add(strName)
					Next
				End If
			End If
			Dim k As Integer
			For k = 1 To 4
				cmbColums.Items.Add(k)
			Next
			For k = 1 To 15
				cmbRows.Items.Add(k)
			Next
			' Selecting the first layout raises SelectedIndexChanged, which copies that layout
			' into the fields and controls.
			cmbLblType.SelectedIndex = 0
		Catch ex As Exception
			handleError(ex.Message & "|-|" & Me.Name & ":loadEntries")
		End Try
	End Sub

	''' <summary>
	''' When the query for the full set of columns yields Nothing, the table is rebuilt with every
	''' setting column and seeded with two layouts. It returns "ok" unless an exception occurs.
	''' </summary>
	Public Function formatOldDatabase() As String
		Try
			Dim dvx As System.Data.DataView = returnDataView("SELECT id, name,  mt, mb, ml, mr, pl,pr,pt,pb,vs,hs,prows,pcolumns,pw,ph,landscape FROM tbl_labels", conStr)
			If dvx Is Nothing Then
				Dim conn As OleDb.OleDbConnection = New OleDb.OleDbConnection(conStr)
				conn.Open()
				Dim cmd As New OleDb.OleDbCommand
				Dim s As String
				cmd.Connection = conn
				' Errors from the drop are ignored, so creation still runs when the table is
				' absent.
				s = "drop TABLE tbl_labels "
				cmd.CommandType = CommandType.Text
				cmd.CommandText = s
				Try
					cmd.ExecuteNonQuery()
				Catch ex As Exception
				End Try
				' Every setting is stored as text, and the readers convert it back through
				' getDoubleValue and getIntegerValue.
				s = "CREATE TABLE tbl_labels "
				s &= " (id COUNTER CONSTRAINT pkTheme PRIMARY KEY,"
				s &= " Name Text (100) Null,"
				s &= " mt Text (50) Null,"
				s &= " mb Text (50) Null,"
				s &= " ml Text (50) Null,"
				s &= " mr Text (50) Null,"
				s &= " pt Text (50) Null,"
				s &= " pb Text (50) Null,"
				s &= " pl Text (50) Null,"
				s &= " pr Text (50) Null,"
				s &= " vs Text (50) Null,"
				s &= " hs Text (50) Null,"
				s &= " prows Text (50) Null,"
				s &= " pcolumns Text (50) Null,"
				s &= " pw Text (50) Null,"
				s &= " ph Text (50) Null,"
				s &= " landscape Text (50) Null)"
				cmd = New OleDb.OleDbCommand
				cmd.Connection = conn
				cmd.CommandType = CommandType.Text
				cmd.CommandText = s
				cmd.ExecuteNonQuery()
				conn.Close()
				conn = Nothing

				' The values follow the column list: page margins top, bottom, left, right;
				' padding left, right, top, bottom; spacing; rows; columns; width; height;
				' landscape. This layout gives 10 rows × 3 columns = 30 labels.
				s = "Insert into tbl_labels (name,  mt, mb, ml, mr, pl,pr,pt,pb,vs,hs,prows,pcolumns,pw,ph,landscape) "
				s &= " values ('Avery Labels - 30 per page','38','65','3','38','6','6','6','6','13','0','10','3','850','1100','False');"
				executeQuery(s, conStr)

				s = "Insert into tbl_labels (name,  mt, mb, ml, mr, pl,pr,pt,pb,vs,hs,prows,pcolumns,pw,ph,landscape) "
				s &= " values ('Avery Labels - 20 per page','35','63','3','38','6','6','6','6','19','0','10','2','850','1100','False');"
				executeQuery(s, conStr)
			End If
			Return "ok"
		Catch ex As Exception
			handleError(ex.Message & "|-|" & Me.Name & " |formatOldDatabase")
			Return ""
		End Try
	End Function


	''' <summary>
	''' The chosen font is used for all label text, and Cancel keeps the previous font.
	''' </summary>
	Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
		Try
			Dim dlgFont As New FontDialog
			Dim res As DialogResult
			res = dlgFont.ShowDialog()
			If res = DialogResult.Cancel Then Exit Sub
			ft = dlgFont.Font
		Catch ex As Exception
			handleError(ex.Message & "|-|" & Me.Name & ":btnFont_Click")
		End Try
	End Sub

	''' <summary>
	''' The chosen colour fills the brush used in PrintPage, and Cancel keeps the previous colour.
	''' </summary>
	Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
		Try
			Dim dlgClr As New ColorDialog
			Dim res As DialogResult
			res = dlgClr.ShowDialog()
			If res = DialogResult.Cancel Then Exit Sub
			clr = dlgClr.Color
		Catch ex As Exception
			handleError(ex.Message & "|-|" & Me.Name & ":btnColor_Click")
		End Try
	End Sub

	''' <summary>
	''' Closes the form through the shared P_frmLabelPrinter reference.
	''' </summary>
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Try
			P_frmLabelPrinter.Close()
		Catch ex As Exception
			handleError(ex.Message & "|-|" & Me.Name & ":btnCancel_Click")
		End Try
	End Sub

	Private Sub frmLabelPrinter_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' Clears the shared reference whenever the form closes, whichever route closed it.
		P_frmLabelPrinter = Nothing
	End Sub

	''' <summary>
	''' Holds the label strings for the one sheet PrintPage draws next. Preview and Print refill it
	''' before each use.
	''' </summary>
	Dim labelTexts As New ArrayList

	''' <summary>
	''' Prints every record, one sheet per PrintDocument1.Print call, to the printer chosen in the
	''' print dialog.
	''' </summary>
	Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
		If boolDemo Then
			MsgBox("Function not allowed in the demo version!  Please purchase a license from http://www.quavotia.example.", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, P_ApplicationName)
			Exit Sub
		End If

		Dim prnCount As Integer
		Dim r As String
		Try
			prnCount = PrinterSettings.InstalledPrinters.Count
			If prnCount = 0 Then
				MsgBox("This application requires a printer to run!", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, P_ApplicationName)
				Exit Sub
			End If
			r = SetVariables()
			If r = "ok" Then
				' printer dialog
				Dim blPDialog As New PrintDialog
				blPDialog.Document = PrintDocument1
				Dim rcP As DialogResult
				rcP = blPDialog.ShowDialog
				If rcP = DialogResult.Cancel Then
					Exit Sub
				End If
				' The printer chosen in the dialog is copied explicitly onto PrintDocument1.
				prName = blPDialog.PrinterSettings.PrinterName
				PrintDocument1.PrinterSettings.PrinterName = prName
				' StandardPrintController prints without the progress dialog shown by the default
				' Windows Forms controller.
				Dim prController As New Printing.StandardPrintController
				PrintDocument1.PrintController = prController
				' As in btnPreview_Click: the layout was computed for this orientation.
				PrintDocument1.DefaultPageSettings.Landscape = CType(Landscape, Boolean)
				Dim rCount As Integer = dvQ.Count
				Dim RowsPage As Integer = Columns * Rows
				If rCount > 0 Then
					StatusBar1.Panels(0).Text = "Printing...."
					StatusBar1.Refresh()
					Me.Cursor = Cursors.WaitCursor
					If rCount > RowsPage Then
						Dim iNums As Integer = CType(rCount / RowsPage, Integer)
						If iNums * RowsPage < rCount Then iNums = iNums + 1
						Dim j, k As Integer
						Dim strE As String
						For j = 0 To iNums - 1
							labelTexts.Clear()
							' Sheet j covers records j * RowsPage through j * RowsPage + RowsPage
							' - 1. With 65 records at 30 per sheet, these are 0–29, 30–59 and
							' 60–64, and the last sheet has 25 blank cells.
							Dim L1 As Integer = (j * RowsPage)
							Dim L2 As Integer = (j * RowsPage + RowsPage - 1)
							Dim l As Integer
							For l = L1 To L2
								If (l > rCount - 1) Then Exit For
								strE = setEntry("", dvQ.Item(l).Item(3).ToString & "", vbNewLine)
								strE = strE & setEntry("", dvQ.Item(l).Item(1).ToString & "", "")
								strE = strE & setEntry(" ", dvQ.Item(l).Item(2).ToString & "", "")
								strE = strE & setEntry(vbNewLine, dvQ.Item(l).Item(4).ToString & "", "")
								strE = strE & setEntry(vbNewLine, dvQ.Item(l).Item(5).ToString & "", "")
								strE = strE & setEntry(vbNewLine, dvQ.Item(l).Item(6).ToString & ", " & _
								  dvQ.Item(l).Item(7).ToString & " " & dvQ.Item(l).Item(8).ToString, "")
								labelTexts.Add(strE)
							Next
							' PrintPage never sets HasMorePages, so each Print call produces
							' one sheet from whatever labelTexts holds. The list must be
							' refilled before every call.
							PrintDocument1.Print()
						Next
					Else
						labelTexts.Clear()
						Dim strE As String
						Dim p As Integer
						For p = 0 To rCount - 1
							strE = setEntry("", dvQ.Item(p).Item(3).ToString & "", vbNewLine)
							strE = strE & setEntry("", dvQ.Item(p).Item(1).ToString & "", "")
							strE = strE & setEntry(" ", dvQ.Item(p).Item(2).ToString & "", "")
							strE = strE & setEntry(vbNewLine, dvQ.Item(p).Item(4).ToString & "", "")
							strE = strE & setEntry(vbNewLine, dvQ.Item(p).Item(5).ToString & "", "")
							strE = strE & setEntry(vbNewLine, dvQ.Item(p).Item(6).ToString & ", " & _
							  dvQ.Item(p).Item(7).ToString & " " & dvQ.Item(p).Item(8).ToString, "")
							labelTexts.Add(strE)
						Next
						PrintDocument1.Print()
					End If
				End If
				' Restores the cursor and status, including when there were no records to print.
				Me.Cursor = Cursors.Arrow
				StatusBar1.Panels(0).Text = "Ok"
				StatusBar1.Refresh()
			End If
		Catch ex As Exception
			Me.Cursor = Cursors.Arrow
			StatusBar1.Panels(0).Text = "Error"
			StatusBar1.Refresh()
			handleError(ex.Message & "|-|" & Me.Name & ":btnPrint_Click")
		End Try


	End Sub

	''' <summary>
	''' Loads the selected layout into the page fields, the grid combos and the spacing and padding
	''' boxes.
	''' </summary>
	Private Sub cmbLblType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLblType.SelectedIndexChanged
		Try
			If isloaded = False Then Exit Sub
			Dim strId, strName, strCount, strSorting As String
			Dim strQuery As String
			Dim idx As Integer = cmbLblType.SelectedIndex
			strId = arrIds.Item(idx)
			Dim strMt, strMb, strMl, strMr, strPl, strPr As String
			Dim strPt, strPb, strVs, strHs, strName1 As String
			Dim strProws, strPcol, strPw, strPh, strLand As String

			' The id passes through CInt, so only a number is placed in the query text.
			strQuery = "SELECT " & _
			" name, " & _
			" mt, mb, ml, mr, pl,pr,pt,pb,vs,hs,prows,pcolumns,pw,ph,landscape FROM tbl_labels" & _
			" where id=" & CInt(strId).ToString
			Dim dvL As System.Data.DataView = returnDataView(strQuery, conStr)
			If dvL Is Nothing = False Then
				' These indexes follow the SELECT order, which starts at name because id is not
				' selected.
				strName = dvL.Item(0).Item(0).ToString
				strMt = dvL.Item(0).Item(1).ToString
				strMb = dvL.Item(0).Item(2).ToString
				strMl = dvL.Item(0).Item(3).ToString

				strMr = dvL.Item(0).Item(4).ToString
				strPl = dvL.Item(0).Item(5).ToString
				strPr = dvL.Item(0).Item(6).ToString
				strPt = dvL.Item(0).Item(7).ToString
				strPb = dvL.Item(0).Item(8).ToString
				strVs = dvL.Item(0).Item(9).ToString
				strHs = dvL.Item(0).Item(10).ToString
				strProws = dvL.Item(0).Item(11).ToString
				strPcol = dvL.Item(0).Item(12).ToString
				strPw = dvL.Item(0).Item(13).ToString
				strPh = dvL.Item(0).Item(14).ToString
				strLand = dvL.Item(0).Item(15).ToString

				' setting default values
				marginTop = getDoubleValue(strMt)
				marginBottom = getDoubleValue(strMb)
				marginLeft = getDoubleValue(strMl)
				marginRight = getDoubleValue(strMr)
				nWidth = getIntegerValue(strPw)
				nHeight = getIntegerValue(strPh)
				' Any value other than "true", ignoring case, becomes "False".
				If strLand.ToLower = "true" Then
					Landscape = "True"
				Else
					Landscape = "False"
				End If

				' setting values into form values
				Dim j, cnt As Integer
				' Selects the item whose text equals the stored value. If none matches, the
				' previous selection stays.
				cnt = cmbColums.Items.Count
				For j = 0 To cnt - 1
					If cmbColums.Items.Item(j).ToString = strPcol Then
						cmbColums.SelectedIndex = j
						Exit For
					End If
				Next
				cnt = cmbRows.Items.Count
				For j = 0 To cnt - 1
					If cmbRows.Items.Item(j).ToString = strProws Then
						cmbRows.SelectedIndex = j
						Exit For
					End If
				Next
				' These boxes hold integers that SetVariables later reads back.
				Me.txtVertical.Text = getIntegerValue(strVs)
				Me.txtHorizontal.Text = getIntegerValue(strHs)

				Me.txtLeft.Text = getIntegerValue(strPl)
				Me.txtRight.Text = getIntegerValue(strPr)
				Me.txtTop.Text = getIntegerValue(strPt)
				Me.txtBottom.Text = getIntegerValue(strPb)
			End If
			dvL = Nothing
		Catch ex As Exception
			handleError(ex.Message & "|-|" & Me.Name & " |cmbLblType_SelectedIndexChanged")
		End Try
	End Sub

End Class
