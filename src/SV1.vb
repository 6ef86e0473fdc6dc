''' <summary>
''' Builds the professional service line: procedure with its modifiers (HC), charges, units (UN),
''' diagnosis pointers and, when given, the emergency indicator.
''' </summary>
Friend Class SV1
    ''' <summary>
    ''' Rebuilt from the current fields on every read of Transaction, so it only ever holds the most
    ''' recently built segment.
    ''' </summary>
    Dim PAT_L2400_SV1 As Object
    Dim L2400_SV101 As Object
    Dim L2400_SV102 As Object
    Dim L2400_SV104 As Object
    Dim L2400_SV107 As Object
    Dim L2400_SV109 As Object
    ''' <summary>
    ''' Modifiers are stored as given and trimmed only at build time, so modifiers "25", "" and "59"
    ''' give HC:99213:25:59 with no empty part between them.
    ''' </summary>
    Dim modifier1, modifier2, modifier3, modifier4 As Object
    ''' <summary>
    ''' Only whether each diagnosis is non-empty matters; the codes themselves are never written
    ''' into this segment.
    ''' </summary>
    Dim pv_diag1, pv_diag2, pv_diag3, pv_diag4 As Object
    Dim report_Tag As Object
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator

    Property Transaction() As String
        Get
            ' Blank modifiers are left out of the composite, e.g. HC:99213:25 for one modifier.
            Dim procedure As Object = "HC:" & L2400_SV101
            For Each modifier As Object In New Object() {modifier1, modifier2, modifier3, modifier4}
                If Len(Trim(modifier)) > 0 Then procedure = procedure & ":" & Trim(modifier)
            Next
            ' MEDICARE brings its pointers ready made; HIGHMARK lists the positions of the filled
            ' diagnoses the way the Medicare report does, so Diag_1 and Diag_3 give 1:3.
            Dim pointer As Object = L2400_SV107
            ' An unset tag compares as empty text, so it too takes the computed-pointer path; only
            ' the exact text MEDICARE keeps ICD.
            If report_Tag <> "MEDICARE" Then
                pointer = ""
                Dim position As Integer = 0
                ' The position counts every slot, filled or not, so Diag_2 and Diag_4 give 2:4;
                ' values are not trimmed, so a diagnosis of only spaces still gets a pointer.
                For Each diag As Object In New Object() {pv_diag1, pv_diag2, pv_diag3, pv_diag4}
                    position = position + 1
                    If Len(diag) > 0 Then
                        ' A colon goes only between numbers, so with no diagnosis filled the
                        ' pointer and SV107 stay empty.
                        If Len(pointer) > 0 Then pointer = pointer & ":"
                        pointer = pointer & position
                    End If
                Next
            End If
            ' The three separators after the units leave SV105 and SV106 empty.
            PAT_L2400_SV1 = "SV1" & M_Seperator & procedure & M_Seperator & L2400_SV102 & M_Seperator & "UN" & M_Seperator & _
             L2400_SV104 & M_Seperator & M_Seperator & M_Seperator & pointer
            ' SV108 stays empty; SV109 is written only when an indicator is given.
            If Len(Trim(L2400_SV109)) > 0 Then
                ' For example SV1*HC:99213*75.5*UN*1***1:3**Y~, with SV108 empty between the
                ' pointers and the indicator.
                PAT_L2400_SV1 = PAT_L2400_SV1 & M_Seperator & M_Seperator & Trim(L2400_SV109)
            End If
            PAT_L2400_SV1 = PAT_L2400_SV1 & M_LineSeperator
            ' Each read builds the segment anew, so inputs can be changed and Transaction read
            ' again for the next service line.
            Return PAT_L2400_SV1
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    ''' <summary>
    ''' Like every input property here, the getter returns a constant and only the setter matters;
    ''' set the tag before reading Transaction, since the pointer choice is made at read time.
    ''' </summary>
    Property SV1ReportTag() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            report_Tag = value
        End Set
    End Property
    Property CptCode() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' There is no check for an empty code, which would leave the composite as just HC:.
            L2400_SV101 = Trim(value)
        End Set
    End Property
    Property CptCharges() As Double
        Get
            Return 0
        End Get
        Set(ByVal value As Double)
            ' Written with a point whatever the machine's culture, e.g. 75.5.
            L2400_SV102 = value.ToString(Globalization.CultureInfo.InvariantCulture)
        End Set
    End Property
    Property TotalUnits() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
            ' Written as a plain integer, e.g. 2 units become 2.
            L2400_SV104 = value
        End Set
    End Property
    Property ICD() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' Kept untrimmed and used only under the MEDICARE tag; any other tag discards it.
            L2400_SV107 = value
        End Set
    End Property
    Property EmergencyIndicator() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            ' Stored as given; Transaction trims it and treats a value of only spaces as absent.
            L2400_SV109 = value
        End Set
    End Property
    Property Modifier_1() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            modifier1 = value
        End Set
    End Property
    Property Modifier_2() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            modifier2 = value
        End Set
    End Property
    Property Modifier_3() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            modifier3 = value
        End Set
    End Property
    Property Modifier_4() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            modifier4 = value
        End Set
    End Property
    Property Diag_1() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            pv_diag1 = value
        End Set
    End Property
    Property Diag_2() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            pv_diag2 = value
        End Set
    End Property
    Property Diag_3() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            pv_diag3 = value
        End Set
    End Property
    Property Diag_4() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            pv_diag4 = value
        End Set
    End Property
End Class
