''' <summary>
''' Builds the service facility name segment. The callers cut the name to NM103's 35 characters
''' themselves.
''' </summary>
Friend Class NM1_FA
    Dim PAT_L2310D_NM1 As Object
    Dim L2310D_NM103 As Object
    Dim L2310D_NM109 As Object
    Dim import_Name As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            ' The facility's NPI (XX) is written only when ImportFacilityName is YES and a number
            ' was given; otherwise the segment ends after the name, e.g. NM1*FA*2*NAME~.
            PAT_L2310D_NM1 = "NM1" & M_Seperator & "FA" & M_Seperator & "2" & M_Seperator & L2310D_NM103
            If import_Name = "YES" And Len(L2310D_NM109) > 0 Then
                PAT_L2310D_NM1 = PAT_L2310D_NM1 & M_Seperator & M_Seperator & M_Seperator & M_Seperator & M_Seperator & _
                 "XX" & M_Seperator & L2310D_NM109
            End If
            PAT_L2310D_NM1 = PAT_L2310D_NM1 & M_LineSeperator
            Return PAT_L2310D_NM1
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property ImportFacilityName() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            import_Name = value
        End Set
    End Property
    Property FacilityName() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2310D_NM103 = Trim(value)
        End Set
    End Property
    Property FacilityNumber() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2310D_NM109 = Trim(value)
        End Set
    End Property
    Property facilityReportTag() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' Both reports write the same layout, so the tag is not kept.
        End Set
    End Property
End Class
