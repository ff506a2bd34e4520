Partial Module ModPrt

    Function isPrintZero(ByVal rNum As Object) As Boolean
        ' Must come before CDbl, which throws on DBNull.
        If rNum.Equals(DBNull.Value) Then
            isPrintZero = True
        ElseIf Math.Abs(CDbl(rNum)) < 0.1 Then
            ' E.g. -0.05 counts as zero; 0.1 does not.
            isPrintZero = True
        Else
            isPrintZero = False
        End If
    End Function


End Module
