''' <summary>
''' Builds a GE segment string from two fixed elements, separated and terminated by delimiters read
''' from application settings when an instance is constructed.
''' </summary>
Class GE

    Private CS_GE, GE01, GE02 As Object
    Private M_Seperator, M_LineSeperator As Object

    Sub New()
        M_Seperator = My.Settings.M_Seperator
        M_LineSeperator = My.Settings.M_LineSeperator
    End Sub

    Public Property Transaction() As String
        Get
            ' The group counts one transaction set and uses control number 1.
            GE01 = "1"
            GE02 = "1"

            ' With separator "*" and line separator "~", this yields "GE*1*1~".
            CS_GE = "GE" & M_Seperator & GE01 & M_Seperator & GE02 & M_LineSeperator
            Return CS_GE

        End Get
        Set(ByVal value As String)

        End Set
    End Property

End Class
