''' <summary>
''' The classic plan's start window under the name the overview and the site tab open it by
''' (PrintHelpers: tab SiGePlanClassic and a copied plan of type 0; frmMain: new plan for a
''' site). It is the same MDI host as frmSgpClsStart (schedule, tree, visualisation,
''' inspection log) with the same settings: ObjID, ObjAction, OrgRecht, BstID, Sigename.
''' </summary>
Public Class frmSigePlanStart
    Inherits frmSgpClsStart
End Class
