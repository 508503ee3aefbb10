''' <summary>
''' Mutable integer flag holder starting at 0.
''' </summary>
Public Class WaitFlgObject
  Public Flg As Integer = 0
End Class
