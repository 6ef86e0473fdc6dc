''' <summary>
''' Builds the referring provider name segment: a person (1) with the referring physician's NPI
''' (XX).
''' </summary>
Friend Class NM1_DN
    Dim PAT_L2310A_NM1 As Object
    Dim L2310A_NM103 As Object
    Dim L2310A_NM104 As Object
    Dim L2310A_NM109 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            ' The four separators after the first name leave NM105 through NM107 empty.
            PAT_L2310A_NM1 = "NM1" & M_Seperator & "DN" & M_Seperator & "1" & M_Seperator & L2310A_NM103 & _
             M_Seperator & L2310A_NM104 & M_Seperator & M_Seperator & M_Seperator & M_Seperator & "XX" & _
             M_Seperator & L2310A_NM109 & M_LineSeperator
            Return PAT_L2310A_NM1
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property RefDocLname() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2310A_NM103 = Trim(value)
        End Set
    End Property
    Property RefDocFname() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2310A_NM104 = Trim(value)
        End Set
    End Property
    Property RefPhyNpi() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2310A_NM109 = Trim(value)
        End Set
    End Property
    Property NM1Tag() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' Both reports write the same layout, so the tag is not kept.
        End Set
    End Property
End Class
