/*
 * Exercises RPNCalc: DoCalc evaluates a formula whose M1, M2 and M3 take the list's values in
 * order, and CheckExpression refuses unbalanced brackets or a disallowed character with a message
 * but passes a valid formula.
 */
using System.Collections.Generic;
using Brilavel.SmartSite.LibRPN;
using Xunit;

public class RPNCalcTests
{
    [Fact]
    public void DoCalcComputesAFormulaOverChannelValues()
    {
        string err = null;
        var result = new RPNCalc().DoCalc("(M1+M2)*2-SQRT(M3)", new List<float> { 1.5f, 2.5f, 9f }, ref err);
        // (1.5 + 2.5) * 2 - SQRT(9) = 8 - 3 = 5, compared to three decimal places.
        Assert.Equal(5f, result.Value, 3);
        Assert.Null(err);
    }

    [Theory]
    [InlineData("(M1+M2")]   // brackets do not match
    [InlineData("M1 & M2")]  // a character the formula may not hold
    public void CheckExpressionRefusesABrokenFormula(string formula)
    {
        string err = null;
        Assert.False(new RPNCalc().CheckExpression(formula, ref err));
        Assert.False(string.IsNullOrEmpty(err));
    }

    [Fact]
    public void CheckExpressionAcceptsAGoodFormula()
    {
        string err = null;
        Assert.True(new RPNCalc().CheckExpression("ABS(M1-M12)/2", ref err));
    }
}
