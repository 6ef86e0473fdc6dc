''' <summary>
''' Builds a PRV segment from a caller-supplied tag, the fixed qualifier ZZ and the value stored
''' through DocSSN.
''' </summary>
Class PRV

    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator


    Dim _PRV As Object
    Dim PRV01 As Object
    Dim PRV02 As Object
    Dim PRV03 As Object

    Property Transaction() As String
        Get
            PRV02 = "ZZ"
            _PRV = "PRV" & M_Seperator & PRV01 & M_Seperator & PRV02 & M_Seperator & _
             PRV03 & M_LineSeperator

            Return _PRV
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property DocSSN() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
            ' Hyphens are removed before trimming, so " 12-34 " becomes "1234".
            PRV03 = Trim(Replace(Value, "-", ""))
        End Set
    End Property
    Property PRVTag() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
            PRV01 = Value
        End Set
    End Property
End Class
