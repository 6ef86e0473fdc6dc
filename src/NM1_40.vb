''' <summary>
''' Builds the receiver name segment: a non-person entity (2) identified by an electronic
''' transmitter ID (46).
''' </summary>
Friend Class NM1_40
    Dim HEADER_L1000B_NM1 As Object
    Dim L1000B_NM103 As Object
    Dim L1000B_NM109 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            ' Five separators after NM103 leave NM104 to NM107 empty, so with * and ~ as
            ' separators a receiver ACME with ID 123 gives NM1*40*2*ACME*****46*123~.
            HEADER_L1000B_NM1 = "NM1" & M_Seperator & "40" & M_Seperator & "2" & M_Seperator & L1000B_NM103 & _
             M_Seperator & M_Seperator & M_Seperator & M_Seperator & M_Seperator & "46" & M_Seperator & L1000B_NM109 & M_LineSeperator
            Return HEADER_L1000B_NM1
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    ''' <summary>
    ''' Write-only like CarrierID: the getter returns an empty string, and the trimmed value shows
    ''' only in Transaction, which is rebuilt on each read.
    ''' </summary>
    Property ReceiverName() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L1000B_NM103 = Trim(value)
        End Set
    End Property
    Property CarrierID() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L1000B_NM109 = Trim(value)
        End Set
    End Property
End Class
