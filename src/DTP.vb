''' <summary>
''' Builds a DTP segment line from a tag given to DTP_TAG and a trimmed date given to DTP_Date, with
''' "D8" fixed as the second element whenever Transaction is read.
''' </summary>
Class DTP

    Private PAT_L2300_DTP_Date, L2300_DTP01, L2300_DTP02, L2300_DTP03 As Object
    Private M_Seperator, M_LineSeperator As Object
    Dim Utility As DataUtility

    Sub New()
        M_Seperator = My.Settings.M_Seperator
        M_LineSeperator = My.Settings.M_LineSeperator
        Utility = New DataUtility
    End Sub

    'L2300_DTP01 - Indident SVD,05-Adjudication,096-Disposition'
    Public Property Transaction() As String
        Get
            L2300_DTP02 = "D8"

            ' With tag "096", date d, separator "*" and line separator "~", this yields
            ' "DTP*096*D8*d~". The input getters return "", so the stored values can be seen only
            ' through this line.
            PAT_L2300_DTP_Date = "DTP" & M_Seperator & L2300_DTP01 & M_Seperator & L2300_DTP02 & M_Seperator & L2300_DTP03 & M_LineSeperator
            Return PAT_L2300_DTP_Date
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    Public Property DTP_Date() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2300_DTP03 = Trim(value)
        End Set
    End Property
    Public Property DTP_TAG() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2300_DTP01 = value
        End Set
    End Property
End Class
