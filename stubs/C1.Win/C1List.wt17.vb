' Stand-in for ComponentOne's list controls (namespace C1.Win.C1List): the combo takes part in the
' designer's BeginInit/EndInit, as the inspection log's date dialog (frmSgpClsBpTermin) calls it.
Imports System.ComponentModel

Namespace C1.Win.C1List

    Partial Public Class C1Combo
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
    End Class

End Namespace
