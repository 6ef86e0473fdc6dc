''' <summary>
''' Builds the subscriber name segment: a person (1) identified by a member ID (MI).
''' </summary>
Friend Class NM1_IL
    Dim SUB_L2010BA_NM1 As Object
    Dim L2010BA_NM103 As Object
    Dim L2010BA_NM104 As Object
    Dim L2010BA_NM105 As Object
    Dim L2010BA_NM109 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            ' The three separators after the middle name leave NM106 and NM107 empty.
            SUB_L2010BA_NM1 = "NM1" & M_Seperator & "IL" & M_Seperator & "1" & M_Seperator & L2010BA_NM103 & _
             M_Seperator & L2010BA_NM104 & M_Seperator & L2010BA_NM105 & M_Seperator & M_Seperator & M_Seperator & "MI" & _
             M_Seperator & L2010BA_NM109 & M_LineSeperator
            Return SUB_L2010BA_NM1
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property LastName() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010BA_NM103 = Trim(value)
        End Set
    End Property
    Property FirstName() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010BA_NM104 = Trim(value)
        End Set
    End Property
    Property MiddletName() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' A blank middle name leaves NM105 empty with its separator in place.
            L2010BA_NM105 = Trim(value)
        End Set
    End Property
    Property InsNumber() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010BA_NM109 = Trim(value)
        End Set
    End Property
End Class
