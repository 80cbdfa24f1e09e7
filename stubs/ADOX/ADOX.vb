' Stand-in for ADO Extensions for DDL (namespace ADOX), which can't be had here.
' A plain stand-in: only the members the parts call, doing the plain work that they expect.
