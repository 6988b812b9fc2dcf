<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives each test a fresh database made from the schema, and answers the message boxes a test
''' triggers, keeping their texts.
''' </summary>
Public Class TestHelpers

    Public Shared ReadOnly Property BinFolder() As String
        Get
            Return Path.GetDirectoryName(GetType(TestHelpers).Assembly.Location)
        End Get
    End Property

    Public Shared Sub FreshDatabase()
        Dim copy As String = Path.Combine(Path.GetTempPath(), "smartmail_test_" & Guid.NewGuid().ToString("N") & ".mdb")
        File.Create(copy).Close()
        mainmodule.conStr = "Provider=Microsoft.JET.OLEDB.4.0;data source=" & copy
        ' The schema the build reads into desktopmailer.mdb, statement by statement.
        Dim schema As String = String.Join(vbLf, File.ReadAllLines(Path.Combine(BinFolder, "desktopmailer.sql")).Where(Function(l) Not l.StartsWith("--")))
        Dim statement As String
        For Each statement In schema.Split(";"c).Where(Function(st) st.Trim <> "")
            executeQuery(statement, conStr)
        Next
        mainmodule.boolDemo = True
        PubReloadCampaigns = True : PubReloadLists = True : PubReloadListsM = True : PubReloadTemplates = True
        PubReloadTemplatesM = True : PubReloadPrintTemplates = True : PubReloadPrintTemplatesM = True : PubReloadListsMP = True
    End Sub

    ''' <summary>
    ''' The first time a visible form matches isIt, answer is done with it: for the dialogs that
    ''' the code opens with ShowDialog.
    ''' </summary>
    Public Shared Sub WhenShown(ByVal isIt As Func(Of Form, Boolean), ByVal answer As Action(Of Form))
        Dim timer As New Timer
        timer.Interval = 30
        AddHandler timer.Tick, Sub()
                                   Dim shown As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso isIt(f))
                                   If shown IsNot Nothing Then
                                       timer.Stop()
                                       answer(shown)
                                   End If
                               End Sub
        timer.Start()
    End Sub

    Public Shared Function Rows(ByVal sql As String) As DataView
        Return returnDataView(sql, conStr)
    End Function

End Class

''' <summary>
''' While it lives, every message box that opens is closed with Answer as its result; Texts keeps
''' what each box said.
''' </summary>
Public Class DialogAnswerer
    Implements IDisposable

    Public Answer As DialogResult
    Public ReadOnly Texts As New List(Of String)
    Private WithEvents m_timer As New Timer

    Public Sub New(Optional ByVal answer As DialogResult = DialogResult.OK)
        Me.Answer = answer
        m_timer.Interval = 30
        m_timer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_timer.Tick
        Dim form As Form
        For Each form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If form.GetType().Name = "MessageBoxForm" AndAlso form.Visible Then
                Dim textField = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(If(textField Is Nothing, form.Text, CStr(textField.GetValue(form))))
                form.DialogResult = Answer
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_timer.Stop()
        m_timer.Dispose()
    End Sub

End Class
