''' <summary>
''' Builds the subscriber N3 address segment with the same one-or-two-line rule as the billing
''' provider version. Here both setters trim their input before storing it.
''' </summary>
Friend Class N3_Subscrbr
    Dim SUB_L2010BA_N3, L2010BA_N301, L2010BA_N302 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator
    Public Property Transaction() As String
        Get
            ' Because the setters trim, a whitespace-only Address2 reaches this check as an empty
            ' string and is omitted, just like an unset one that is still Nothing.
            If L2010BA_N302 = "" Or L2010BA_N302 = Nothing Then
                SUB_L2010BA_N3 = "N3" & M_Seperator & L2010BA_N301 & M_LineSeperator
            Else
                SUB_L2010BA_N3 = "N3" & M_Seperator & L2010BA_N301 & M_Seperator & L2010BA_N302 & M_LineSeperator
            End If
            Return SUB_L2010BA_N3
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Property Address1() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010BA_N301 = Trim(value)
        End Set
    End Property
    Public Property Address2() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010BA_N302 = Trim(value)
        End Set
    End Property
End Class
