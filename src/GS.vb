''' <summary>
''' Builds the functional group header for health care claims (HC). GS06 is 1, the group control
''' number that GE02 repeats.
''' </summary>
Friend Class GS
    Dim HEADER_GS As Object
    Dim GS02 As Object
    Dim GS03 As Object
    Dim GS04 As Object
    Dim GS05 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator
    Dim Utility As DataUtility = New DataUtility

    Property Transaction() As String
        Get
            HEADER_GS = "GS" & M_Seperator & "HC" & M_Seperator & GS02 & M_Seperator & GS03 & M_Seperator & GS04 & _
             M_Seperator & GS05 & M_Seperator & "1" & M_Seperator & "X" & M_Seperator & "004010X098A1" & M_LineSeperator
            Return HEADER_GS
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property GSSourceID() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            GS02 = Trim(value)
        End Set
    End Property
    Property GSCarrierID() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            GS03 = Trim(value)
        End Set
    End Property
    Property GSDate() As Date
        Get
            Return Nothing
        End Get
        Set(ByVal value As Date)
            ' GS04 takes the date as yyyyMMdd and GS05 the time as HHmm.
            GS04 = Utility.GetDate(value)
            GS05 = Utility.GetHourMinute(value)
        End Set
    End Property
End Class
