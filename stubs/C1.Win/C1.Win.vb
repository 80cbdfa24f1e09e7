' Stand-in for ComponentOne WinForms controls (C1.Win.C1FlexGrid, which can't be had here.
' A plain stand-in: only the members the parts call, doing the plain work that they expect.
