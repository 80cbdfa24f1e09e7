' Wraps a CheckBox for the DBSteuerelement base: every change of the checked state raises the
' argument-less WertWurdeGeändert, and every caption change is copied into the inherited _Label
' field.
Partial Public Class DBCheckbox
  Inherits Basisklassen.DBSteuerelement

  Public Event WertWurdeGeändert()

  '#########################################################
  '#########################################################
  '### TextChanged-Event vom CheckBox-Control wird autom.   
  '### nicht weitergegeben.
  Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox.CheckedChanged
    RaiseEvent WertWurdeGeändert()
  End Sub
  Private Sub CheckBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox.TextChanged
    _Label = CheckBox.Text
  End Sub

End Class
