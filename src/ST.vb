''' <summary>
''' Builds the ST header with the fixed type 837 and the number given to TransactionSetNum. If that
''' number is not set before Transaction is read, the second element is empty.
''' </summary>
Friend Class ST
    Dim HEADER_ST
    Dim ST01 As Object
    Dim ST02 As Object
    Dim TRANSACTION_SET_NUMBER As Object
    Dim M_Seperator = My.Settings.M_Seperator
    Dim M_LineSeperator = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            ST01 = "837"
            HEADER_ST = "ST" & M_Seperator & ST01 & M_Seperator & ST02 & M_LineSeperator
            Return HEADER_ST
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property TransactionSetNum() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' Trimmed so stray spaces never reach the segment.
            ST02 = Trim(value)
        End Set
    End Property


End Class
