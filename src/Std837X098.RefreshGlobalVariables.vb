' Resets the counters, flags and identifiers kept in My.Settings to their starting values: most
' become zero or empty, and a few start at one or a fixed number.
Partial Class Std837X098

    Private Sub RefreshGlobalVariables()
        My.Settings.curRowIndex = 0
        My.Settings.M_ProvNum = String.Empty
        My.Settings.M_HLSubCtr = 0
        My.Settings.M_HLCtr = 0
        My.Settings.M_HLFlag2 = 0
        My.Settings.M_Test_Val = 139
        My.Settings.Header_Val = 0

        My.Settings.M_PatientId = String.Empty
        My.Settings.M_Rows = 0
        My.Settings.M_HLFlag = 0
        My.Settings.M_Flag = 0
        My.Settings.M_Col1 = 0

        ' M_CPT_No, M_Ref1 and M_Var1 restart at 1 rather than 0.
        My.Settings.M_CPT_No = 1
        My.Settings.M_ProvHL_No = 0
        My.Settings.M_HL_Ctr = 0

        My.Settings.M_LineCount = 0
        My.Settings.Header_Val = 0
        My.Settings.M_Ref1 = 1
        My.Settings.M_Var1 = 1
    End Sub
End Class
