''' <summary>
''' Declares the friend control class; this declaration adds no members or behaviour.
''' </summary>
Friend Class InfoPanelControl
End Class
