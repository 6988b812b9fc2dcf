' Stand-in for the Internet Explorer ActiveX control (AxSHDocVw.AxWebBrowser), which needs COM
' and Windows. It is a plain control that the designer code can set up, and Navigate shows the
' text of the local page it is sent to. It renders nothing.
Namespace AxSHDocVw

    Public Class AxWebBrowser
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly m_view As New TextBox
        Private m_url As String = ""

        Public ContainingControl As ContainerControl
        Public OcxState As AxHost.State

        Public Sub New()
            m_view.Multiline = True
            m_view.ReadOnly = True
            m_view.ScrollBars = ScrollBars.Both
            m_view.Dock = DockStyle.Fill
            Controls.Add(m_view)
        End Sub

        Public ReadOnly Property LocationURL() As String
            Get
                Return m_url
            End Get
        End Property

        Public Sub Navigate(ByVal URL As String)
            m_url = URL
            Dim path As String = URL
            If path.StartsWith("file://") Then path = New Uri(path).LocalPath
            If System.IO.File.Exists(path) Then
                m_view.Text = System.IO.File.ReadAllText(path)
            Else
                m_view.Text = URL
            End If
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
