''' <summary>
''' Builds one DMG segment line. The setters store a date and a one-character sex value, and reading
''' Transaction joins "DMG", the fixed "D8", the date and that character with the configured
''' separators. Set both values before reading Transaction, because an unset field is joined as
''' empty text.
''' </summary>
Class DMG

    Private SUB_L2010BA_DMG, L2010BA_DMG01, L2010BA_DMG02, L2010BA_DMG03 As Object
    Private M_Seperator, M_LineSeperator As Object
    Dim Utility As DataUtility

    Sub New()
        M_Seperator = My.Settings.M_Seperator
        M_LineSeperator = My.Settings.M_LineSeperator
        Utility = New DataUtility
    End Sub
    Public Property Transaction() As String
        Get
            L2010BA_DMG01 = "D8"
            SUB_L2010BA_DMG = "DMG" & M_Seperator & L2010BA_DMG01 & M_Seperator & L2010BA_DMG02 & M_Seperator & L2010BA_DMG03 & M_LineSeperator
            Return SUB_L2010BA_DMG
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Public Property Sub_dob1() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2010BA_DMG02 = value
        End Set

    End Property
    Public Property SexIndicator() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' Only the first character is kept, so "Female" becomes "F". The value must not be
            ' Nothing, because FirstCharacter reads its Length.
            L2010BA_DMG03 = FirstCharacter(value)
        End Set
    End Property
    Private Function FirstCharacter(ByVal sex As String) As String
        If sex.Length > 1 Then
            sex = sex.Substring(0, 1)
        End If
        Return sex
    End Function
End Class
