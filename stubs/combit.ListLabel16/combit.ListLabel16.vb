' Stand-in for combit List & Label 16 (namespace combit.ListLabel16), which can't be had here.
' A plain stand-in: only the members the parts call, doing the plain work that they expect.
