' Stand-in for ComponentOne's list combo (namespace C1.Win.C1List): the initialisation bracket the
' windows' designer code opens and closes around the combo (BeginInit/EndInit).
Namespace C1.Win.C1List

    Partial Public Class C1Combo
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>The designer code starts setting the combo's properties; nothing waits for the end.</summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        ''' <summary>The designer code has set the combo's properties.</summary>
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
