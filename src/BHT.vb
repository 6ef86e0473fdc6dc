''' <summary>
''' Builds the beginning of the transaction: structure 0019, purpose 00 (original) and type CH
''' (chargeable).
''' </summary>
Friend Class BHT
    Dim HEADER_BHT As Object
    Dim BHT03 As Object
    Dim BHT04 As Object
    Dim BHT05 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator
    Dim Utility As DataUtility = New DataUtility

    Property Transaction() As String
        Get
            HEADER_BHT = "BHT" & M_Seperator & "0019" & M_Seperator & "00" & M_Seperator & BHT03 & M_Seperator & BHT04 & _
             M_Seperator & BHT05 & M_Seperator & "CH" & M_LineSeperator
            Return HEADER_BHT
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property TransactionDate() As Date
        Get
            Return Nothing
        End Get
        Set(ByVal value As Date)
            BHT04 = Utility.GetDate(value)
            BHT05 = Utility.GetHourMinute(value)
            ' The reference is the creation date and time, e.g. 202401260915 for 26 January 2024
            ' at 09:15.
            BHT03 = BHT04 & BHT05
        End Set
    End Property
End Class
