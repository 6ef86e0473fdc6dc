''' <summary>
''' The service facility's address is written as the subscriber's is, but not at all without a
''' first address line: the Medicare report then does not ask for it, and the HIGHMARK report
''' counts it only when text comes back.
''' </summary>
Friend Class N3_Facility
    Inherits N3_Subscrbr
    Dim L2310D_N301 As Object
    Public Shadows Property Transaction() As String
        Get
            If Len(L2310D_N301) = 0 Then Return ""
            Return MyBase.Transaction
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Shadows Property Address1() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)
            L2310D_N301 = Trim(value)
            MyBase.Address1 = value
        End Set
    End Property
End Class
