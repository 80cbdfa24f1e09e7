Imports System.Collections
Imports System.Reflection

''' <summary>
''' Stand-in for a printer. This host has no CUPS printer, and without one Mono's printing refuses
''' every page setting ("No printers are installed"). The tests register one plain printer entry with
''' Mono's printing services, which then serve their A4 defaults; no page is sent anywhere.
''' </summary>
Friend Module StandInPrinter

    Private Const Name As String = "SOLMEVIO.Tests"

    Friend Sub Register()
        Dim objAssembly As Assembly = GetType(Printing.PrintDocument).Assembly
        Dim typServices As Type = objAssembly.GetType("System.Drawing.Printing.PrintingServicesUnix")
        If typServices Is Nothing Then Return
        Dim tblDrucker = CType(typServices.GetField("installed_printers", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), Hashtable)
        If tblDrucker.Count > 0 Then Return
        Dim typDrucker As Type = objAssembly.GetType("System.Drawing.Printing.SysPrn+Printer")
        tblDrucker(Name) = typDrucker.GetConstructors(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)(0).Invoke({"", "", "", ""})
        typServices.GetField("default_printer", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Name)
    End Sub

End Module
