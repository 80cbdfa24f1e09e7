Partial Public Class BeginProcessForm
    Inherits Wegweiser.frmParGrand

    Private Enum MeasureColumn
        Number = 1
        Code = 2
        Group = 3
        Priority = 4
        Bezeichnung = 5
        DueDate = 6
        Erledigt = 7
        Owner = 8
        Wirksam = 9
        Rating = 10
        Cost = 11
        Reference = 12
        Festlegung = 13
        Bilder = 14
        Kommentar = 15
    End Enum
    Private Enum ItemColumn
        Index = 1
        Key = 2
        Bezeichnung = 3
        Weight = 4
        Erledigt = 5
        Level = 6
        Wirksam = 7
        Rank = 8
        Stage = 9
        Score = 10
        Bilder = 11
        Kommentar = 12
    End Enum
    Private Enum TaskColumn
        Serial = 1
        Tag = 2
        Bezeichnung = 3
        Sort = 4
        Erledigt = 5
        Total = 6
        Wirksam = 7
        Limit = 8
        Range = 9
        Bilder = 10
        Extra = 11
    End Enum
End Class
