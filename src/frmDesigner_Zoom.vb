Public Class frmDesigner_Zoom
    'Allows you to use a multiline textbox to show full data
    Public Data As String

    ''' <summary>
    ''' The box has no Dock or Anchor, so this keeps it filling the window.
    ''' </summary>
    Private Sub frmZoom_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.txtData.Size = Me.ClientSize
    End Sub

    Private Sub frmZoom_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set Data before showing the form.
        Me.txtData.Text = Data
    End Sub
End Class
