/*
 * Tests Money.RmbUpExport: amounts become Chinese capital numerals with units, decimal and string
 * inputs agree, and negatives get a prefix.
 */
using Library.Common;
using Xunit;

public class MoneyTests
{
    [Fact]
    public void AmountComesBackInCapitalsWithUnits()
    {
        Assert.Equal("壹佰零壹圆伍角整", Money.RmbUpExport(101.50m));
        Assert.Equal(Money.RmbUpExport(101.50m), Money.RmbUpExport("101.50"));
    }

    [Fact]
    public void NegativeAmountIsWrittenWithMinus()
    {
        Assert.Equal("负壹佰零壹圆伍角整", Money.RmbUpExport(-101.50m));
        Assert.Equal("负壹佰零壹圆伍角整", Money.RmbUpExport("-101.50"));
    }

    [Fact]
    public void TextThatIsNoNumberIsRefused()
    {
        // Text that is not a number returns an error string instead of throwing, so callers must
        // check the result.
        Assert.Equal("非数字形式！", Money.RmbUpExport("twelve"));
    }
}
