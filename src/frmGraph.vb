''' <summary>
''' Graph window. btnGraph_Click in frmMain fills TChart1 with one series per checked station.
''' </summary>
Public Class frmGraph

End Class
