''' <summary>
''' Поиск и замена в таблице результата на вкладке, выбранной справа в F_Convert.tabResult.
''' </summary>
Public Class F_Find

    Private Sub btnReplace_Click(sender As Object, e As EventArgs) Handles btnReplace.Click
        ' String.Replace не принимает пустую строку поиска.
        If txtFind.Text = "" Then
            MessageBox.Show("Введите текст для поиска!")
            Exit Sub
        End If
        Dim customControl As UC_Result = TryCast(F_Convert.tabResult.SelectedTab.Controls(0), UC_Result)
        If customControl Is Nothing Then
            MessageBox.Show("Нет данных на активной вкладке!")
            Exit Sub
        End If
        ' Состояние сохраняется до замены, чтобы её можно было отменить (Ctrl+Z).
        customControl.SaveCurrentState()
        customControl.FindAndReplaceInDataGridView(customControl.grdVOR, txtFind.Text, chkAll.Checked, txtReplace.Text)
    End Sub
End Class
