''' <summary>
''' Builds the subscriber hierarchical level (22) under its billing provider. The subscriber is the
''' patient, so it has no children (HL04 = 0).
''' </summary>
Friend Class HL_Subscrbr
    Dim SUB_L2000B_HL As Object
    Dim L2000B_HL01 As Object
    Dim L2000B_HL02 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            SUB_L2000B_HL = "HL" & M_Seperator & L2000B_HL01 & M_Seperator & L2000B_HL02 & M_Seperator & "22" & M_Seperator & "0" & M_LineSeperator
            Return SUB_L2000B_HL
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property HL01() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2000B_HL01 = Trim(value)
        End Set
    End Property
    Property HL02() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' The parent is the HL number of the billing provider loop that is open.
            L2000B_HL02 = Trim(value)
        End Set
    End Property
End Class
