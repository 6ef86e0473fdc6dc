''' <summary>
''' Builds the REF segment that carries a service facility's secondary identifier as one delimited
''' string. Callers set the report tag, facility number, practice type, rendering doctor number and
''' billing provider number through write-only properties whose getters return an empty string. They
''' then read Transaction, which builds the segment from whatever has been set. The fields are
''' untyped, so comparisons and string functions run late-bound.
''' </summary>
Friend Class REF_Facility
    Dim FACILITY_NUMBER
    Dim M_SrvFac_SecIdentity As Object
    Dim curReport As Object
    Dim res As Object
    Dim PAT_L2310D_REF As Object
    Dim L2310D_REF01 As Object
    Dim L2310D_REF02 As Object
    Dim PRACTICE_TYPEID As Object
    Dim ren_doc_pnum As Object
    Dim BILLING_PROVIDER_NUM As Object
    ''' <summary>
    ''' Read from application settings once, when the instance is created, so a later settings
    ''' change applies only to objects created afterwards.
    ''' </summary>
    Dim M_Seperator = My.Settings.M_Seperator
    Dim M_LineSeperator = My.Settings.M_LineSeperator

    ''' <summary>
    ''' Assigning to this property has no effect; only the getter produces anything.
    ''' </summary>
    Property Transaction() As String
        Get
            ' MEDICARE always uses qualifier 1C with the facility number as given, even when
            ' blank; other tags use 1B with a fallback chain.
            If curReport = "MEDICARE" Then
                M_SrvFac_SecIdentity = "REF" & M_Seperator & "1C" & M_Seperator & FACILITY_NUMBER & M_LineSeperator
                res = M_SrvFac_SecIdentity
            Else
                L2310D_REF01 = "1B"
                ' L230D_REF02Code 
                If Len(Trim(FACILITY_NUMBER)) > 0 Then
                    L2310D_REF02 = FACILITY_NUMBER
                Else
                    ' An unset practice type compares as zero and so takes the rendering-doctor
                    ' branch; a value that cannot convert to a number throws at this comparison.
                    If PRACTICE_TYPEID <> 1 Then
                        ' Only one leading "0" is dropped, so "00123" becomes "0123", and "0123"
                        ' becomes "123".
                        If Mid(ren_doc_pnum, 1, 1) = "0" Then
                            L2310D_REF02 = Mid(Trim(ren_doc_pnum), 2, Len(Trim(ren_doc_pnum)))
                        Else
                            L2310D_REF02 = Trim(ren_doc_pnum)
                        End If
                    Else
                        If Mid(BILLING_PROVIDER_NUM, 1, 1) = "0" Then
                            L2310D_REF02 = Mid(Trim(BILLING_PROVIDER_NUM), 2, Len(Trim(BILLING_PROVIDER_NUM)))
                        Else
                            L2310D_REF02 = Trim(BILLING_PROVIDER_NUM)
                        End If
                    End If
                End If

                ' Unset inputs concatenate as empty strings, so the segment is still emitted, with
                ' an empty identifier element.
                PAT_L2310D_REF = "REF" & M_Seperator & L2310D_REF01 & M_Seperator & L2310D_REF02 & M_LineSeperator
                res = PAT_L2310D_REF
            End If
            ' Nothing is cached; each read rebuilds the segment from the current field values.
            Return res
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property FacilityNum() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            FACILITY_NUMBER = value
        End Set
    End Property
    Property FaciltyReportTag() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            curReport = value
        End Set
    End Property
    Property FaciltyPracticeTypeID() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            PRACTICE_TYPEID = value
        End Set
    End Property
    Property FaciltyRenDocPNum() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ren_doc_pnum = value
        End Set
    End Property
    Property FaciltyBillingPrvNum() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            BILLING_PROVIDER_NUM = value
        End Set
    End Property
End Class
