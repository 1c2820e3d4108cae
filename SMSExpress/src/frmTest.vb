''' <summary>
''' Asks for a sender and a text; on OK the caller stores them as a received message.
''' </summary>
Public Class frmTest
End Class
