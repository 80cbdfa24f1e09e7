' Stand-in for Office shared types (namespace Microsoft.Office.Core), which can't be had here:
' the three-state flag the Word picture code sets.
Namespace Microsoft.Office.Core

    Public Enum MsoTriState
        msoFalse = 0
        msoTrue = -1
        msoCTrue = 1
        msoTriStateMixed = -2
        msoTriStateToggle = -3
    End Enum

End Namespace
