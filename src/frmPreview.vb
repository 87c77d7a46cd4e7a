' The customer's view of the order being entered: kind, amount and number, written by the
' charge screens while an order is entered and confirmed.
Public Class frmPreview

End Class
