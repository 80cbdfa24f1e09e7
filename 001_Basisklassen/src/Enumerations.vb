' Enumerations shared across the program: kinds of generated SQL statements, outcomes of opening a
' database, special grid column formats, and which edges of a form element get border lines.
#Region "Datenbank"
Public Enum SQLStatementTyp
    Insert
    Update
    Delete
    InsertEinzeldatensatz
    UpdateEinzeldatensatz
    DeleteEinzeldatensatz
    CreateTable
    AlterTable
    AlterTableResetIdSpalte
    SelectGeändertSpalte
    WertLesen
End Enum

Public Enum DatenbankStatus
    Undefiniert
    Geöffnet
    NichtGeöffnet
    DateiExistiertNicht
    ExklusivDurchAndereInstanzGeöffnet
End Enum
#End Region

#Region "FundstellenGrid"

Public Enum GridSpaltenFormat
    NichtZugeordnet
    RotWennÜberschritten
    BetriebsanweisungsStatus
End Enum
#End Region

#Region "Formular"
''' <summary>
''' Each edge combination is its own sequential value, not a bit flag, so the values cannot be
''' combined with Or.
''' </summary>
Public Enum BorderLineType
    None
    Top
    Left
    Right
    Bottom
    TopAndBottom
    TopAndLeft
    TopAndRight
    LeftAndRight
    LeftAndTop
    LeftAndBottom
    RightAndBottom
    TopLeftAndRight
    TopLeftAndBottom
    TopRightAndBottom
    LeftRigthAndBottom
    All
End Enum
#End Region
