''' <summary>
''' The pay-to provider's address is written as the billing provider's is.
''' </summary>
Friend Class N3_PayToProdiver
    Inherits N3_BillingProvider
End Class
