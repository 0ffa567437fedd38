' Maps a wingspan to a size group from 1 to 6 by fixed thresholds, and fills the shared Deltarisk
' and OffsetCol arrays with constant starting values.
Partial Module General
    Public Function AircraftGroup(ByVal Wingspan As Single) As Integer

        ' Each bound is exclusive, so a wingspan of exactly 49 gives group 2. Negative values give
        ' group 1, and anything 214 or above gives group 6.
        If Wingspan < 49 Then
            AircraftGroup = 1
        ElseIf Wingspan < 79 Then
            AircraftGroup = 2
        ElseIf Wingspan < 118 Then
            AircraftGroup = 3
        ElseIf Wingspan < 171 Then
            AircraftGroup = 4
        ElseIf Wingspan < 214 Then
            AircraftGroup = 5
        Else
            AircraftGroup = 6
        End If

    End Function
    Sub InitiateVariables()
        Dim i As Integer

        ' Initiate risk variables

        For i = 1 To 6
            ' Columns 1 to 6 all get the same four row values.
            Deltarisk(1, i) = 0
            Deltarisk(2, i) = 20
            Deltarisk(3, i) = 80
            Deltarisk(4, i) = 320
        Next i

        OffsetCol(1) = 8
        OffsetCol(2) = 13
        OffsetCol(3) = 20
        OffsetCol(4) = 28
        OffsetCol(5) = 36
        OffsetCol(6) = 44

    End Sub

End Module
