''' <summary>
''' Reports price to book and the working capital cycle of a security. setParameters writes the book
''' value and the asset, inventory, receivables and payables turnover values taken from the
''' security's getters. calculate1 writes price over book and turns three of those turnover values
''' into day counts by dividing 365 by each one.
''' </summary>
Public Class clsPBook3
    Inherits clsDummyModel

    Public Overrides Function setParameters(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData, ByVal clearGrid As Boolean) As Boolean
        If clearGrid Then Call initializeGrid(cSecurity, grd, True)
        Call setGrid("Book Value of Equity", cSecurity.getValue("Book Value of Equity"), grd, inputColor)
        Call setGrid("Price/Book", "", grd, calcColor)
        ' The turnover values come from the security's own getters, not from getValue, so they are
        ' shown as calculated rows.
        Call setGrid("Total Asset Turnover", cSecurity.getAssetTurnover, grd, calcColor)
        Call setGrid("Inventory Turnover", cSecurity.getInventory_Turnover, grd, calcColor)
        Call setGrid("Receivables Turnover", cSecurity.getReceivables_Turnover, grd, calcColor)
        Call setGrid("Payables Turnover", cSecurity.getPayables_Turnover, grd, calcColor)
    End Function

    Public Overrides Sub calculate1(ByVal cSecurity As clsSecurity, ByVal grd As clsGrdData)
        Dim equity As Single, price As Single
        Dim p_Result As Single

        ' extract the parameters needed for the calculations -->
        price = cSecurity.getValue("Market Price")
        equity = cSecurity.getValue("Book Value of Equity")
        ' Market price over book value of equity, written through setGridRatio like every other
        ' ratio in this method.
        Call setGridRatio("Price/Book", price, equity, grd, calcColor, 1)

        ' Days to Sell Inventory
        p_Result = garreriaCommon.myToSingle(cSecurity.getInventory_Turnover())
        ' Days to sell inventory is 365 over the inventory turnover; a turnover of 7.3 gives 50
        ' days. The turnover is first passed through garreriaCommon.myToSingle.
        Call setGridRatio("Days to Sell Inventory", 365, p_Result, grd, calcColor, 1)

        ' Days to Collect Receivables
        p_Result = garreriaCommon.myToSingle(cSecurity.getReceivables_Turnover())
        ' The same 365-day conversion is applied to receivables turnover; a turnover of 10 gives
        ' 36.5 days.
        Call setGridRatio("Days to Collect Receivables", 365, p_Result, grd, calcColor, 1)

        ' Days to Pay Payables
        p_Result = garreriaCommon.myToSingle(cSecurity.getPayables_Turnover())
        Call setGridRatio("Days to Pay Payables", 365, p_Result, grd, calcColor, 1)

    End Sub
End Class
