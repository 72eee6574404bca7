Public Class frmDesigner_AddField

    ''' <summary>
    ''' Raised by OK with the name typed. Cancel closes without it, which GetFieldName reads as a
    ''' cancelled creation.
    ''' </summary>
    Public Event FieldName(ByVal strName As String)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        RaiseEvent FieldName(txtFieldName.Text.Trim)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
