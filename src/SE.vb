''' <summary>
''' Builds the SE trailer from a segment count and the transaction set number. LineCount and
''' TransactionSetNo must be set before Transaction is read.
''' </summary>
Friend Class SE
    Dim TRAILER_SE
    Dim SE01 As Object
    Dim SE02
    Dim M_Seperator = My.Settings.M_Seperator
    Dim M_LineSeperator = My.Settings.M_LineSeperator
    Property Transaction() As String
        Get
            TRAILER_SE = "SE" & M_Seperator & SE01 & M_Seperator & SE02 & M_LineSeperator
            Return TRAILER_SE
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property TransactionSetNo() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            SE02 = Trim(value)
        End Set
    End Property
    Property LineCount() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
            ' The stored count is one more than the value passed, so 20 becomes 21.
            SE01 = value + 1
        End Set
    End Property
End Class
