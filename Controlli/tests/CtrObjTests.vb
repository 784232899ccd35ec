Imports Controlli

Public Class CtrObjTests
    <Fact>
    Public Sub ValueAndQualifierRoundTripAndRefusedValueKeepsThePrevious()
        ' Setting 66051 (0x010203) must read back as the three bytes 01 02 03. 16777216 is 2^24
        ' and would need a fourth byte, so the setter throws and the stored value stays 66051; a
        ' refused qualifier likewise leaves 3 in place.
        Dim q As New clsCtrObj.Qm_15
        q.objVal = 66051
        q.objQlf = 3
        Assert.Equal(New Byte() {&H1, &H2, &H3}, q.objValBytes)
        Assert.Equal(66051, q.objVal)
        Assert.True(q.validate())

        Dim ex = Assert.Throws(Of ApplicationException)(Sub() q.objVal = 16777216)
        Assert.Equal(clsCtrObj.CTR_error_value_not_allowed, ex.Message)
        Assert.Equal(66051, q.objVal)
        Assert.Throws(Of ApplicationException)(Sub() q.objQlf = 7)
        Assert.Equal(3, q.objQlf)
    End Sub

    <Fact>
    Public Sub PeriodDefaultsPassTheirOwnRules()
        Dim p As New clsCtrObj.PerFat
        ' Cloned so that objValBytes and objDefBytes are separate arrays when validate runs.
        p.objValBytes = CType(p.objDefBytes.Clone(), Byte())
        Assert.True(p.validate())
    End Sub
End Class
