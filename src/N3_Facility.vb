''' <summary>
''' The service facility's address is written as the subscriber's is: always one segment, since
''' the Medicare report counts it whenever it asks.
''' </summary>
Friend Class N3_Facility
    Inherits N3_Subscrbr
End Class
