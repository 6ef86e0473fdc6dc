''' <summary>
''' Builds a contact PER segment from a submitter name and phone number. The qualifiers IC and TE
''' are reassigned on every Transaction read, so only the name and phone come from callers.
''' </summary>
Class PER

    Dim HEADER_L1000A_PER As Object
    Dim L1000A_PER01 As Object
    Dim L1000A_PER02 As Object
    Dim L1000A_PER03 As Object
    Dim L1000A_PER04 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator
    Dim Utility As DataUtility = New DataUtility

    Property Transaction() As String
        Get
            L1000A_PER01 = "IC"
            L1000A_PER03 = "TE"
            ' Element order is qualifier, name, phone qualifier, phone.
            HEADER_L1000A_PER = "PER" & M_Seperator & L1000A_PER01 & M_Seperator & L1000A_PER02 & M_Seperator & _
            L1000A_PER03 & M_Seperator & L1000A_PER04 & M_LineSeperator
            Return HEADER_L1000A_PER
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property SubmitterName() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
            L1000A_PER02 = Value
        End Set
    End Property
    Property SubmitterPhone() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
            ' Whatever FunPhoneChrTran returns has every space removed, so "555 123 4567" would
            ' become "5551234567".
            L1000A_PER04 = Replace(Utility.FunPhoneChrTran(Value), " ", "")
        End Set
    End Property
End Class
