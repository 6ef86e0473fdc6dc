''' <summary>
''' Produces a claim note segment. BillNotes stores the trimmed note text, and Transaction joins the
''' fixed code ADD with that text.
''' </summary>
Class NTE

    Dim PAT_L2300_CLAIM_NOTE As Object
    Dim L2300_CN_NTE01 As Object
    Dim L2300_CN_NTE02 As Object
    Dim L2300_CN_NTE03 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            L2300_CN_NTE01 = "ADD"
            ' If BillNotes was never set, the Nothing value concatenates as empty, giving NTE, ADD
            ' and an empty element.
            PAT_L2300_CLAIM_NOTE = "NTE" & M_Seperator & L2300_CN_NTE01 & M_Seperator & L2300_CN_NTE02 & M_LineSeperator
            Return PAT_L2300_CLAIM_NOTE
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property BillNotes() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
            L2300_CN_NTE02 = Trim(Value)
        End Set
    End Property
End Class
