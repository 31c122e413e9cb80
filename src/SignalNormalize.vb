''' <summary>
''' Replaces IO value 145 in a set of records with an averaged copy. FMSFuelNormalize2 loads
''' module-level arrays and then calls Smooth 50 times. Each pass adds the original value plus a
''' Gaussian draw from Nnoise to a running sum, then divides that sum by the pass count. The arrays
''' are module state shared by every call.
''' </summary>
Module SignalNormalize

    Dim gliset As Integer
    Dim glgset As Double
    Dim Npass As Integer
    Dim OSignal() As Double
    Dim NSignal() As Double
    Dim SSignal() As Double
    Dim Fsum() As Double
    Dim Rng As New Random()
    Public Function FMSFuelNormalize2(ByVal Records As AVLRecord()) As AVLRecord()
        ReDim OSignal(Records.Length - 1)
        ReDim NSignal(Records.Length - 1)
        ReDim SSignal(Records.Length - 1)
        ReDim Fsum(Records.Length - 1)
        For i As Integer = 0 To Records.Length - 1
            NSignal(i) = Records(i).GetIOValue(145)
            OSignal(i) = NSignal(i)
            SSignal(i) = NSignal(i)
            Fsum(i) = 0
        Next

        ' Npass must equal the number of sums taken when Smooth divides. On pass k, Fsum holds k
        ' samples, so after 50 passes each value is the original plus the mean of 50 draws with
        ' standard deviation 10.
        Npass = 1
        For pass As Integer = 1 To 50
            Smooth()
            Npass = Npass + 1
        Next

        Dim tempRec(Records.Length - 1) As AVLRecord
        For i As Integer = 0 To Records.Length - 1
            ' The structure copy shares IoElem with the input. SetIOValue assigns a new array to
            ' the copy, so the input records keep their original values.
            tempRec(i) = Records(i)
            tempRec(i).SetIOValue(145, CUShort(SSignal(i)))
        Next
        Return tempRec
    End Function
    Friend Sub Smooth()

        Dim p As Integer
        Dim Temp1 As Double
        Temp1 = 10
        p = 0
        Do Until p > Fsum.Length - 1
            Fsum(p) += (OSignal(p)) + Nnoise(Temp1, 0)
            p += 1
        Loop
        p = 0
        Do Until p > Fsum.Length - 1
            SSignal(p) = Fsum(p) / Npass
            p += 1
        Loop
    End Sub

    Friend Function Nnoise(ByVal paramDouble1 As Double, ByVal paramDouble2 As Double) As Double
        Dim factor As Double
        Dim d1 As Double
        Dim d2 As Double
        Dim d3 As Double
        Dim d4 As Double

        ' Uses the polar method: pick a point inside the unit circle, then scale one coordinate to
        ' get a normal draw with mean paramDouble2 and standard deviation paramDouble1.
        Do
            d1 = 2 * Rng.NextDouble - 1
            d2 = 2 * Rng.NextDouble - 1
            d3 = d1 * d1 + d2 * d2
        Loop While d3 >= 1.0
        factor = Math.Sqrt((-2 * Math.Log(d3)) / d3)
        glgset = d1 * factor
        d4 = d2 * factor
        gliset = 1
        Return paramDouble2 + paramDouble1 * d4
    End Function
End Module
