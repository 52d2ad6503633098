''' <summary>
''' Tests ClsGen's pricing helpers directly, without Form1: getOptionCost through the fixed tariff
''' in Cost, and CalculatebandwithCost through its own arguments.
''' </summary>
Public Class ClsGenTests

    ' First 30 minutes 2, then started blocks of 15 minutes at 1; bands up to 15, 30, 60, 120, 180
    ' and 240 minutes at 1, 2, 3, 5, 7 and 9, then started blocks of 15 minutes at 2.
    Private Shared Function Cost(ByVal type As String, ByVal minutes As Double, ByVal discountSeconds As Double) As String
        Return New ValleRia.ClsGen().getOptionCost(type, minutes, 30, 2, 1, 15, discountSeconds, 15, 1, 30, 2, 60, 3, 120, 5, 180, 7, 240, 9, 2, 15, discountSeconds)
    End Function

    <Fact>
    Public Sub getOptionCostPricesEachType()
        Assert.Equal("0", Cost("2", 0, 0))
        Assert.Equal("2", Cost("2", 20, 0))
        ' With a 300-second discount, 65 minutes become 60: 2 for the first 30 plus two blocks of
        ' 15 at 1 gives 4. At 66 minutes, 31 remain after the first 30, which starts a third
        ' block, so 5.
        Assert.Equal("4", Cost("2", 65, 300))
        Assert.Equal("5", Cost("2", 66, 300))
        Assert.Equal("0", Cost("3", 4, 300))
        Assert.Equal("1.00", Cost("3", 10, 0))
        Assert.Equal("3.00", Cost("3", 45, 0))
        ' After 240 minutes the bands cost 9, and the 10 extra minutes start one block at 2, so
        ' 11.
        Assert.Equal("11", Cost("3", 250, 0))
        Assert.Equal("0", Cost("1", 65, 0))
    End Sub

    <Fact>
    Public Sub CalculatebandwithCostChargesTheMBBeyondTheFreeBlocks()
        Dim gen As New ValleRia.ClsGen
        Assert.Equal(0, gen.CalculatebandwithCost(45, 200, 30, 100, 0.5))
        ' At 45 minutes two started 30-minute blocks give 200 MB free, so 50 MB over at 0.5 costs
        ' 25.
        Assert.Equal(25, gen.CalculatebandwithCost(45, 250, 30, 100, 0.5))
        Assert.Equal(1, gen.CalculatebandwithCost(30, 2.04, 30, 1, 1))
        Assert.Equal(2, gen.CalculatebandwithCost(30, 2.06, 30, 1, 1))
        Assert.Equal(5, gen.CalculatebandwithCost(45, 10, 0, 100, 0.5))
    End Sub

End Class
