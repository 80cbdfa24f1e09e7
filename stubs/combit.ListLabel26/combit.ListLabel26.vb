' Stand-in for combit List & Label 26 (namespaces combit.ListLabel26 and combit.Reporting), which can't be had here.
' A plain stand-in: only the members the parts call, doing the plain work that they expect.
