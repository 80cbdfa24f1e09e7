' Stand-in for SQL Distributed Management Objects (namespace SQLDMO), which can't be had here.
' A plain stand-in: only the members the parts call, doing the plain work that they expect.
