''' <summary>
''' Dialog that gathers error messages, one per line, in txtErrors and counts them, so a caller can
''' check ErrorCount before choosing whether to show it.
''' </summary>
Public Class dlgPresetErrors
    Dim errorcounter As Integer = 0

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Sub AddError(ByVal text As String)


        ' Only the first call clears any text the box already held; each later call appends to the
        ' messages added so far.
        If errorcounter < 1 Then
            txtErrors.Text = ""
        End If

        txtErrors.Text = txtErrors.Text + text + vbNewLine
        errorcounter += 1

    End Sub
    ReadOnly Property ErrorCount() As Integer
        Get
            Return errorcounter
        End Get
    End Property

End Class
