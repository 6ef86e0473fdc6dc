''' <summary>
''' Builds one AMT segment line from a tag and an amount. The constructor reads the field and line
''' separators from the application settings, the two write-only setters store the elements, and
''' Transaction joins them each time it is read.
''' </summary>
Class AMT


    Private PAT_L2300_AMT As Object
    Private L2300_AMT01 As Object
    Private L2300_AMT02 As Object
    Private L2300_AMT03 As Object
    Private M_Seperator As Object
    Private M_LineSeperator As Object

    Public Sub New()
        M_Seperator = My.Settings.M_Seperator
        M_LineSeperator = My.Settings.M_LineSeperator
    End Sub
    Public Property Transaction() As String
        Get
            ' Example: with separator * and line separator ~, tag D and amount 12.5 give
            ' AMT*D*12.5~, and an element never set leaves an empty slot.
            PAT_L2300_AMT = "AMT" & M_Seperator & L2300_AMT01 & M_Seperator & L2300_AMT02 & M_LineSeperator
            Return CStr(PAT_L2300_AMT)
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    Public Property AMT_VALUE() As Double
        Get
            Return 0
        End Get
        Set(ByVal value As Double)
            L2300_AMT02 = value
        End Set
    End Property
    Public Property AMT_TAG() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)

            L2300_AMT01 = value
        End Set
    End Property

End Class
