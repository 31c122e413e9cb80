Imports System.Runtime.Serialization

Public Class LibsTests
    ' ApplyFunction and ApplyAlarm read no control of the form, so a frmMain without its controls will do.
    Private Shared ReadOnly Fm As frmMain = NewFrmMain()

    ''' <summary>
    ''' GetUninitializedObject skips the constructor, so no controls are made; SuppressFinalize
    ''' keeps the finalizer off that object.
    ''' </summary>
    Private Shared Function NewFrmMain() As frmMain
        Dim f As frmMain = CType(FormatterServices.GetUninitializedObject(GetType(frmMain)), frmMain)
        GC.SuppressFinalize(f)
        Return f
    End Function

    Private Shared Function WithIO(formula As String, io1 As Integer, io240 As Integer, io66 As Integer) As FunctionResult
        Dim r As New AVLRecord
        r.IoElem = {New IOElement With {.Id = 1, .Value = io1}, New IOElement With {.Id = 240, .Value = io240}, New IOElement With {.Id = 66, .Value = io66}}
        ' The value passed is 0, so the formula's result comes only from the record's IO values
        ' read through [IOn].
        Return Fm.ApplyFunction(0, formula, r)
    End Function

    <Fact>
    Public Sub ApplyFunction_IO_formula_with_and_or_cel()
        ' ignition AND (moving OR supply above 13.5 V)
        Dim f As String = "[IO1]&([IO240]!cel(([IO66]-13500)/200000))"
        ' ([IO66]-13500)/200000 is 0.0025 for 14000 and -0.0025 for 13000; the results show cel
        ' makes the first 1 and the second 0, so the OR holds only above 13500.
        Assert.Equal(1.0, WithIO(f, 1, 0, 14000).Result)
        Assert.Equal(0.0, WithIO(f, 1, 0, 13000).Result)
        Assert.Equal(1.0, WithIO(f, 1, 1, 13000).Result)
        Assert.Equal(0.0, WithIO(f, 0, 1, 14000).Result)
        Assert.False(WithIO(f, 1, 0, 14000).Error)
    End Sub

    <Fact>
    Public Sub ApplyFunction_arithmetic_on_x_and_bad_formulas()
        Assert.Equal(15.0, Fm.ApplyFunction(12.5, "300*x*0.4/100").Result)
        Assert.Equal(-100.5, Fm.ApplyFunction(-5, "0.1*x-100").Result)
        ' 1/3 comes back as 0.333: results are rounded to three decimals.
        Assert.Equal(0.333, Fm.ApplyFunction(1, "x/3").Result)
        Dim bad As FunctionResult = Fm.ApplyFunction(2, "x*(3+")
        Assert.True(bad.Error)
        Assert.False(String.IsNullOrEmpty(bad.ErrorDescription))
        ' A name other than x is not known and gives an error.
        Assert.True(Fm.ApplyFunction(2, "Viteza").Error)
    End Sub

    <Fact>
    Public Sub ApplyAlarm_fires_when_any_condition_holds()
        ' Conditions are split at ';' and the alarm fires when any one holds: 95 passes '>90'.
        Assert.True(Fm.ApplyAlarm(95, "<10;>90"))
        Assert.False(Fm.ApplyAlarm(50, "<10;>90"))
        Assert.True(Fm.ApplyAlarm(5, "=1;=5;=7"))
        Assert.True(Fm.ApplyAlarm(3, "<>0"))
        Assert.False(Fm.ApplyAlarm(0, "<>0"))
    End Sub
End Class
