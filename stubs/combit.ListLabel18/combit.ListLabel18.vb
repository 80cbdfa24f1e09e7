' Stand-in for combit List & Label 18 (namespace combit.ListLabel18), which can't be had here.
' A plain stand-in: only the members the parts call, doing the plain work that they expect.
