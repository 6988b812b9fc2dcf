Imports System.ComponentModel

Public Class frmNewList
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Creates a list only when its name is not already in tbl_lists. An empty name is rejected,
    ''' and an existingId of 0 from the lookup is taken to mean no list has that name.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim listName As String
            Dim existingId As Long
            Dim strQuery As String

            listName = txtListName.Text

            If listName = "" Then
                'display a message and return
                MsgBox("Missing list name!", MsgBoxStyle.Critical, P_ApplicationName)
                Exit Sub
            End If

            strQuery = "SELECT List_id FROM tbl_lists where listName='" & Replace(listName, "'", "''") & "';"
            existingId = getLongValue(returnSingleRecord(strQuery, conStr))

            If existingId = 0 Then
                strQuery = "INSERT INTO tbl_lists (ListName) values ('" & Replace(listName, "'", "''") & "');"
                executeQuery(strQuery, conStr)
                ' These flags tell the other screens to reload their lists and entries after the
                ' insert.
                PubReloadLists = True
                PubReloadListsM = True
                PubReloadListEntries = True
                Me.Close()
            Else
                'display a message and return
                MsgBox("Missing list already exists. Please input another name!", MsgBoxStyle.Critical, P_ApplicationName)
                Exit Sub
            End If

        Catch ex As Exception
            handleError(Me.Name, "btnSave", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Clearing the shared reference makes the next open create a fresh form instead of reusing a
    ''' closed one.
    ''' </summary>
    Private Sub frmNewList_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        P_frmNewList = Nothing
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
