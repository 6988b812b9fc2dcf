' Shows a standard page setup dialog filled from a text control's page size, orientation and
' margins, then writes the user's choices back to the control. Orientation is inferred by
' comparing the page's width and height. GetTxPaperSize swaps landscape dimensions so they can be
' matched against the default printer's paper sizes. On OK, those sizes are swapped back for
' landscape. Any exception shows a message box instead of propagating.
Imports System
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports System.Drawing.Printing

Public Class PageSetup

    Public Overloads Sub ShowDialog(ByVal tx As TXTextControl.TextControl)
        ' A square page counts as portrait because the test is strictly greater than.
        Dim IsLandscape As Boolean = (tx.PageSize.Width > tx.PageSize.Height)
        Dim dlg As PageSetupDialog = New PageSetupDialog()
        Try
            dlg.PageSettings = New PageSettings()
            ' This is Nothing when no printer paper size matches exactly.
            dlg.PageSettings.PaperSize = GetTxPaperSize(tx.PageSize, IsLandscape)
            ' Outside en-US the margins are scaled by 2.54.
            If CultureInfo.CurrentCulture.Name <> "en-US" Then
                ' For example, a left margin of 100 becomes 254; CInt rounds any fraction.
                dlg.PageSettings.Margins = New Margins(CInt(tx.PageMargins.Left * 2.54), _
                    CInt(tx.PageMargins.Right * 2.54), _
                    CInt(tx.PageMargins.Top * 2.54), _
                    CInt(tx.PageMargins.Bottom * 2.54))
            Else
                dlg.PageSettings.Margins = New Margins(tx.PageMargins.Left, _
                    tx.PageMargins.Right, _
                    tx.PageMargins.Top, _
                    tx.PageMargins.Bottom)
            End If
            dlg.PageSettings.Landscape = IsLandscape

            If dlg.ShowDialog() = DialogResult.OK Then
                If dlg.PageSettings.Landscape = True Then
                    ' The chosen paper size is compared in portrait form, so landscape swaps width
                    ' and height to get the page size.
                    tx.PageSize = New Size(dlg.PageSettings.PaperSize.Height, _
                                           dlg.PageSettings.PaperSize.Width)
                Else
                    tx.PageSize = New Size(dlg.PageSettings.PaperSize.Width, _
                                           dlg.PageSettings.PaperSize.Height)
                End If

                ' The arguments are in the order left, top, right, bottom, while Margins above
                ' takes left, right, top, bottom.
                tx.PageMargins = New TXTextControl.PageMargins(dlg.PageSettings.Margins.Left, _
                                                               dlg.PageSettings.Margins.Top, _
                                                               dlg.PageSettings.Margins.Right, _
                                                               dlg.PageSettings.Margins.Bottom)
            End If
        Catch e As Exception
            MsgBox("Error setting page size or margins.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, P_ApplicationName)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first printer paper size whose width and height both match exactly, or Nothing
    ''' if none does. For example, a landscape size of 1100x850 is compared as 850x1100.
    ''' </summary>
    Public Function GetTxPaperSize(ByVal DocSize As Size, ByVal Landscape As Boolean) As PaperSize
        Dim pd As PrintDocument = New PrintDocument()
        Dim ps As PaperSize
        If Landscape Then
            DocSize = New Size(DocSize.Height, DocSize.Width)
        End If
        For Each ps In pd.PrinterSettings.PaperSizes
            If Math.Abs(ps.Height - DocSize.Height) = 0 And _
               Math.Abs(ps.Width - DocSize.Width) = 0 Then
                Return ps
            End If
        Next
    End Function

End Class
