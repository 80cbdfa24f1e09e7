''' <summary>
''' The names frmSigeCL2Moduleditor uses and declares nowhere.
''' </summary>
Partial Class frmSigeCL2Moduleditor

    ''' <summary>
    ''' The access level UpdateMenuState compares with: at the editing level (2, as the editor's
    ''' other checks of _accessLevel use it) the menu items follow their buttons.
    ''' </summary>
    Private Enum eFischLib
        otGefaehrdungsbeurteilung = 2
    End Enum

End Class
