' Stand-in for Outlook automation (namespace Microsoft.Office.Interop.Outlook), which can't be had here.
' A plain stand-in: only the members the parts call, doing the plain work that they expect.
