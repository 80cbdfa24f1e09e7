' Stand-in for Jet Replication Objects (namespace JRO), which can't be had here.
' A plain stand-in: only the members the parts call, doing the plain work that they expect.
