''' <summary>
''' Builds the subscriber city, state and ZIP segment. The setters trim each value, and Transaction
''' always emits all three elements in fixed order.
''' </summary>
Friend Class N4_Subscrbr
    Dim SUB_L2010BA_N4, L2010BA_N401, L2010BA_N402, L2010BA_N403 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator
    Public Property Transaction() As String
        Get
            ' Missing values are not checked, so an unset ZIP still yields its separator and an
            ' empty last element before the terminator.
            SUB_L2010BA_N4 = "N4" & M_Seperator & L2010BA_N401 & M_Seperator & L2010BA_N402 & M_Seperator & L2010BA_N403 & M_LineSeperator
            Return SUB_L2010BA_N4
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Property City() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' Trimming happens at assignment, so Transaction never sees surrounding spaces.
            L2010BA_N401 = Trim(value)
        End Set
    End Property
    Public Property State() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010BA_N402 = Trim(value)
        End Set
    End Property
    Public Property ZipCode() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010BA_N403 = Trim(value)
        End Set
    End Property
End Class
