''' <summary>
''' Builds the closing interchange segment. The setter stores a trimmed control number, and each
''' read of Transaction joins the IEA tag, a count of 1 and that number.
''' </summary>
Friend Class IEA
    Dim CS_IEA As Object
    Dim IEA01, IEA02 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator
    Public Property Transaction() As String
        Get
            ' This is reset on every read, so the count element is always 1.
            IEA01 = "1"
            CS_IEA = "IEA" & M_Seperator & IEA01 & M_Seperator & IEA02 & M_LineSeperator
            Return CS_IEA
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Property InterchangeNumber() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            IEA02 = Trim(value)
        End Set
    End Property
End Class
