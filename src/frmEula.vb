''' <summary>
''' Disables MainForm while this form is shown, and closes the form as soon as either radio button
''' becomes checked, after unchecking the other one.
''' </summary>
Public Class frmEula

    Private Sub frmEula_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MainForm.Enabled = False
        ' Both buttons start unchecked, so the first click on either raises CheckedChanged with
        ' Checked True and closes the form.
        rdbEulaAgree.Checked = False
        rdbEulaDecline.Checked = False
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub rdbEulaAgree_CheckedChanged(sender As Object, e As EventArgs) Handles rdbEulaAgree.CheckedChanged
        ' CheckedChanged also fires when a button is unchecked, so the form closes only on a
        ' change to Checked True.
        If rdbEulaAgree.Checked = True Then
            rdbEulaDecline.Checked = False
            Me.Close()
        End If
    End Sub

    Private Sub rdbEulaDecline_CheckedChanged(sender As Object, e As EventArgs) Handles rdbEulaDecline.CheckedChanged
        If rdbEulaDecline.Checked = True Then
            rdbEulaAgree.Checked = False
            Me.Close()
        End If
    End Sub


    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox1.TextChanged
    End Sub
End Class
