''' <summary>
''' Contract for interchangeable actions run through one parameterless Execute call.
''' </summary>
Interface IStrategy
    Sub Execute()
End Interface
