''' <summary>
''' Builds one payer NM1 segment string from values stored through its setters. Callers set Tag,
''' NM109 and optionally NM103, then read Transaction. The read fills the fixed elements, picks the
''' payer identifier and joins everything with the separators copied from settings when the instance
''' is created.
''' </summary>
Class NM1_PR
    Dim SUB_L2010BB_NM1 As Object
    Dim L2010BB_NM101 As Object
    Dim L2010BB_NM102 As Object
    Dim L2010BB_NM103 As Object
    Dim L2010BB_NM108 As Object
    Dim L2010BB_NM109 As Object
    Dim payr_identifier As Object
    ''' <summary>
    ''' Both separators are captured once per instance, so changing the settings later affects only
    ''' new instances.
    ''' </summary>
    Dim M_Seperator As Object = My.Settings.M_Seperator
    Dim M_LineSeperator As Object = My.Settings.M_LineSeperator


    ''' <summary>
    ''' With tag MEDICARE, NM109 "PA" gives 00865 and any other NM109 gives 00805, on every read.
    ''' </summary>
    Property Transaction() As String
        Get
            L2010BB_NM101 = "PR"
            L2010BB_NM102 = "2"
            L2010BB_NM108 = "PI"
            ' A local copy is substituted, so the stored NM109 is never overwritten and a later
            ' Tag change still sees the original value.
            Dim payerId As Object = L2010BB_NM109
            If payr_identifier = "MEDICARE" Then
                If L2010BB_NM109 = "PA" Then
                    payerId = "00865"
                Else
                    payerId = "00805"
                End If

            Else
                ' Only non-MEDICARE tags overwrite NM103 here. Under MEDICARE, NM103 keeps
                ' whatever the NM103 setter stored, or stays empty.
                L2010BB_NM103 = payr_identifier
            End If
            SUB_L2010BB_NM1 = "NM1" & M_Seperator & L2010BB_NM101 & M_Seperator & L2010BB_NM102 & _
             M_Seperator & L2010BB_NM103
            ' Five separators in a row leave NM104 through NM107 as empty elements before NM108.
            SUB_L2010BB_NM1 = SUB_L2010BB_NM1 & M_Seperator & M_Seperator & M_Seperator & M_Seperator & _
             M_Seperator & L2010BB_NM108 & M_Seperator & payerId & M_LineSeperator
            Return SUB_L2010BB_NM1

        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Property NM109() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
            L2010BB_NM109 = Value
        End Set
    End Property
    Property NM103() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
            L2010BB_NM103 = Value
        End Set
    End Property
    Property Tag() As String
        Get
            Return ""
        End Get
        Set(ByVal Value As String)
            payr_identifier = Value
        End Set
    End Property
End Class
