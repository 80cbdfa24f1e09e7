''' <summary>
''' A booklet's question list written as one text, as the result transmission hands it on
''' ("Fragen" of a booklet: the Kuerzel joined by ";").
''' </summary>
Public Class ListFragenTests

    <Theory>
    <InlineData("", "")>
    <InlineData("A1-M", "A1-M")>
    <InlineData("A1-M B2-F C3-M", "A1-M;B2-F;C3-M")>
    Public Sub GetSerialised_JoinsTheKuerzelInListOrder(kuerzel As String, erwartet As String)
        Dim objFragen As New ListFragen
        For Each strKuerzel As String In kuerzel.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            objFragen.Add(NeueFrage(strKuerzel, "M"))
        Next

        Assert.Equal(erwartet, objFragen.GetSerialised())
    End Sub

End Class
