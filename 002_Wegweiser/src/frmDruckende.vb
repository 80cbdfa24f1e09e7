''' <summary>
''' Shown while the print queue prints its files: StatusLabel tells which file of how many is
''' printing, StopButton asks the queue to stop.
''' </summary>
Public Class frmDruckende

End Class
