''' <summary>
''' Builds the pay-to city, state and ZIP segment. Values are stored untrimmed, so any leading or
''' trailing spaces in the input reach the output unchanged.
''' </summary>
Friend Class N4_PayToProdiver
    Dim M_Pay2ProvCSZ_N4, PAY2PROVIDER_CITY, PAY2PROVIDER_STATE, PAY2PROVIDER_ZIP_CODE As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator
    Public Property Transaction() As String
        Get
            ' Unlike the facility segment, this one is produced even when every value is unset,
            ' giving N4 followed by three separators and the terminator.
            M_Pay2ProvCSZ_N4 = "N4" & M_Seperator & PAY2PROVIDER_CITY & M_Seperator & PAY2PROVIDER_STATE & M_Seperator & PAY2PROVIDER_ZIP_CODE & M_LineSeperator
            Return M_Pay2ProvCSZ_N4
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Property City() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            PAY2PROVIDER_CITY = value
        End Set
    End Property
    Public Property State() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            PAY2PROVIDER_STATE = value
        End Set
    End Property
    Public Property ZipCode() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            PAY2PROVIDER_ZIP_CODE = value
        End Set
    End Property
End Class
