' Part of the eyaz stand-in: a text cell for the grid columns IZGARA2.Kolon_Ekle makes. Under Mono, setting
' a cell's Value from code while that cell is being edited (EditMode EditOnEnter, e.g. A_BAGLANTI's Ekle
' writing the row number into the new row's current cell) leaves the editing control showing the old text;
' committing it then fails and the current cell can no longer move. .NET refreshes the editing control in
' that case; this cell does the same.
Namespace eyaz
    Public Class Metin_Hucresi
        Inherits DataGridViewTextBoxCell

        Protected Overrides Function SetValue(rowIndex As Integer, value As Object) As Boolean
            Dim Sonuc = MyBase.SetValue(rowIndex, value)
            Dim G = Me.DataGridView
            If G IsNot Nothing AndAlso G.IsCurrentCellInEditMode AndAlso G.CurrentCell Is Me Then G.RefreshEdit()
            Return Sonuc
        End Function
    End Class
End Namespace
