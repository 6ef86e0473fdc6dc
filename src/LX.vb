''' <summary>
''' Builds an LX segment whose single element is the integer last assigned through CPT_NO, joined
''' into text on each read of Transaction.
''' </summary>
Friend Class LX
    Dim PAT_L2400_LX, L2400_LX01 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator
    Public Property Transaction() As String
        Get
            ' If CPT_NO was never set, the element is empty.
            PAT_L2400_LX = "LX" & M_Seperator & L2400_LX01 & M_LineSeperator
            Return PAT_L2400_LX
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Property CPT_NO() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
            L2400_LX01 = value
        End Set
    End Property
End Class
