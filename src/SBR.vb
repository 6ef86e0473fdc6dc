''' <summary>
''' Builds the subscriber information segment: primary payer (P) and the patient is the subscriber
''' (18). SBR09 is the claim filing indicator, e.g. MB for Medicare Part B.
''' </summary>
Friend Class SBR
    Dim SUB_L2000B_SBR As Object
    Dim L2000B_SBR09 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            ' The seven separators after 18 leave SBR03 through SBR08 empty.
            SUB_L2000B_SBR = "SBR" & M_Seperator & "P" & M_Seperator & "18" & M_Seperator & M_Seperator & M_Seperator & _
             M_Seperator & M_Seperator & M_Seperator & M_Seperator & L2000B_SBR09 & M_LineSeperator
            Return SUB_L2000B_SBR
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property SBR09() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2000B_SBR09 = value
        End Set
    End Property
End Class
