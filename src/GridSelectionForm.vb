''' <summary>
''' A form with an empty grid click handler, and a class holding one Short level.
''' </summary>
Public NotInheritable Class GridSelectionForm
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles GridView.CellContentClick

    End Sub

End Class
Public NotInheritable Class LevelHolder
    Public Level As Short
End Class
