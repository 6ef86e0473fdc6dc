''' <summary>
''' Builds a facility city, state and ZIP segment only when all three trimmed values are present.
''' Otherwise, reading Transaction yields an empty string, so appending it to a larger message adds
''' nothing.
''' </summary>
Friend Class N4_Facility
    Dim M_SrvFacCSZ_N4, FACILITY_CITY, FACILITY_STATE_ID, FACILITY_ZIP As Object
    ''' <summary>
    ''' The separator settings are copied when the instance is created, so later changes to the
    ''' settings do not reach an existing instance.
    ''' </summary>
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator
    Public Property Transaction() As String
        Get
            ' Each value must be neither Nothing nor empty. For example, with City and State set
            ' but ZIP blank or only spaces, the result is an empty string.
            If FACILITY_CITY <> Nothing And FACILITY_CITY <> "" And _
                FACILITY_STATE_ID <> Nothing And FACILITY_STATE_ID <> "" And _
                FACILITY_ZIP <> Nothing And FACILITY_ZIP <> "" Then

                M_SrvFacCSZ_N4 = "N4" & M_Seperator & FACILITY_CITY & M_Seperator & FACILITY_STATE_ID & M_Seperator & FACILITY_ZIP & M_LineSeperator
            Else
                M_SrvFacCSZ_N4 = ""
            End If
            Return M_SrvFacCSZ_N4
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Property City() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            FACILITY_CITY = Trim(value)
        End Set
    End Property
    Public Property State() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            FACILITY_STATE_ID = Trim(value)
        End Set
    End Property
    Public Property ZipCode() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            FACILITY_ZIP = Trim(value)
        End Set
    End Property
End Class
