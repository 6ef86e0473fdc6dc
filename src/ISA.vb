''' <summary>
''' Builds the interchange header. ISA01 to ISA04 carry no authorization or security information,
''' so they are written as 00 with ten spaces each.
''' </summary>
Friend Class ISA
    Dim HEADER_ISA As Object
    Dim ISA05_ISA07 As Object
    Dim ISA06 As Object
    Dim ISA08 As Object
    Dim ISA09 As Object
    Dim ISA10 As Object
    Dim ISA12 As Object
    Dim ISA13 As Object
    Dim ISA15 As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator
    Dim Utility As DataUtility = New DataUtility

    Property Transaction() As String
        Get
            ' The sender and receiver IDs come already padded to 15 characters, so with a
            ' nine-digit control number the segment is 106 characters long.
            HEADER_ISA = "ISA" & M_Seperator & "00" & M_Seperator & Space(10) & M_Seperator & "00" & M_Seperator & Space(10) & _
             M_Seperator & ISA05_ISA07 & M_Seperator & ISA06 & M_Seperator & ISA05_ISA07 & M_Seperator & ISA08 & _
             M_Seperator & ISA09 & M_Seperator & ISA10 & M_Seperator & "U" & M_Seperator & ISA12 & M_Seperator & ISA13 & _
             M_Seperator & "0" & M_Seperator & ISA15 & M_Seperator & ":" & M_LineSeperator
            Return HEADER_ISA
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property InterChangeSenderID() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ISA06 = value
        End Set
    End Property
    Property InterChangeReceiverID() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ISA08 = value
        End Set
    End Property
    Property UsageIndicator() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ISA15 = Trim(value)
        End Set
    End Property
    Property InterchangeNumber() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' Trimmed as IEA02 is, so the header and the trailer carry the same number.
            ISA13 = Trim(value)
        End Set
    End Property
    Property InterchangeQualifier() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' One qualifier serves both the sender (ISA05) and the receiver (ISA07).
            ISA05_ISA07 = value
        End Set
    End Property
    Property InterchangeVersion() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ISA12 = value
        End Set
    End Property
    Property InterchangeDate() As Date
        Get
            Return Nothing
        End Get
        Set(ByVal value As Date)
            ' ISA09 takes the date as yyMMdd and ISA10 the time as HHmm.
            ISA09 = Right(Utility.GetDate(value), 6)
            ISA10 = Utility.GetHourMinute(value)
        End Set
    End Property
End Class
