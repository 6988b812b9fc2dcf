' Stand-in for the TX Text Control word processing control, which is not to be had here.
' TextControl is a RichTextBox with the members SmartMail calls: Load and Save of RTF or plain
' text, page margins and size in hundredths of an inch, edit and view modes, a zoom factor, and
' Print, which lays its text out on the pages of a PrintDocument. It renders no page view.
Namespace TXTextControl

    Public Enum StringStreamType
        PlainText = 0
        RichTextFormat = 1
    End Enum

    Public Enum EditMode
        Edit = 0
        ReadAndSelect = 1
        [ReadOnly] = 2
    End Enum

    Public Enum ViewMode
        Normal = 0
        PageView = 1
        [ReadOnly] = 2
    End Enum

    Public Class PageMargins
        Public Left, Top, Right, Bottom As Integer

        Public Sub New()
            Me.New(100, 100, 100, 100)
        End Sub

        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Me.Left = left
            Me.Top = top
            Me.Right = right
            Me.Bottom = bottom
        End Sub
    End Class

    Public Class TextControl
        Inherits RichTextBox

        Private m_editMode As EditMode = EditMode.Edit
        Private m_viewMode As ViewMode = ViewMode.PageView
        Private m_zoom As Integer = 100
        Private m_firstChar As Integer

        Public PageMargins As New PageMargins
        Public PageSize As New Size(850, 1100)

        Public Property EditMode() As EditMode
            Get
                Return m_editMode
            End Get
            Set(ByVal value As EditMode)
                m_editMode = value
                Me.ReadOnly = (value <> EditMode.Edit) Or (m_viewMode = ViewMode.ReadOnly)
            End Set
        End Property

        Public Property ViewMode() As ViewMode
            Get
                Return m_viewMode
            End Get
            Set(ByVal value As ViewMode)
                m_viewMode = value
                Me.ReadOnly = (value = ViewMode.ReadOnly) Or (m_editMode <> EditMode.Edit)
            End Set
        End Property

        Public Shadows Property ZoomFactor() As Integer
            Get
                Return m_zoom
            End Get
            Set(ByVal value As Integer)
                m_zoom = value
            End Set
        End Property

        Public Overloads Sub Load(ByVal text As String, ByVal type As StringStreamType)
            If type = StringStreamType.RichTextFormat Then
                ' The \par that ends the last paragraph is dropped: Mono's RichTextBox would read
                ' it as the start of another, empty one.
                Me.Rtf = System.Text.RegularExpressions.Regex.Replace(text, "\\par(?![a-z])(?=[\s}]*$)", "")
            Else
                Me.Text = text
            End If
        End Sub

        Public Overloads Sub Save(ByRef text As String, ByVal type As StringStreamType)
            If type = StringStreamType.RichTextFormat Then
                text = Me.Rtf
            Else
                text = Me.Text
            End If
        End Sub

        ' Prints the text on as many pages of the document as it takes, within the document's
        ' margins, in the control's font.
        Public Sub Print(ByVal document As PrintDocument)
            m_firstChar = 0
            AddHandler document.PrintPage, AddressOf PrintPage
            Try
                document.Print()
            Finally
                RemoveHandler document.PrintPage, AddressOf PrintPage
            End Try
        End Sub

        Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
            Dim rest As String = Me.Text.Substring(m_firstChar)
            Dim fitted, lines As Integer
            Dim bounds As New RectangleF(e.MarginBounds.X, e.MarginBounds.Y, e.MarginBounds.Width, e.MarginBounds.Height)
            Dim format As New StringFormat(StringFormatFlags.LineLimit)
            e.Graphics.MeasureString(rest, Me.Font, bounds.Size, format, fitted, lines)
            e.Graphics.DrawString(rest.Substring(0, fitted), Me.Font, Brushes.Black, bounds, format)
            m_firstChar += Math.Max(fitted, 1)
            e.HasMorePages = m_firstChar < Me.Text.Length
        End Sub

    End Class

End Namespace
