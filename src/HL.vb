''' <summary>
''' Builds the billing provider hierarchical level (20). It has no parent, and its subscribers are
''' its children (HL04 = 1).
''' </summary>
Friend Class HL
    Dim BILL_L2000A_HL As Object
    Dim L2000A_HL01 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            ' The two separators leave HL02 empty, e.g. HL*1**20*1~.
            BILL_L2000A_HL = "HL" & M_Seperator & L2000A_HL01 & M_Seperator & M_Seperator & "20" & M_Seperator & "1" & M_LineSeperator
            Return BILL_L2000A_HL
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property M_HL_Ctr() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
            L2000A_HL01 = value
        End Set
    End Property
End Class
