''' <summary>
''' Declares the frmNetworkPassword class; this file adds no members to it.
''' </summary>
Public Class frmNetworkPassword
End Class
