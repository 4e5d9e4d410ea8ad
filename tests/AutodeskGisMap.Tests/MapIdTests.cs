/*
 * Checks MapId equality, ordering operators, Compare, hashing and text form, using ids built only
 * from OldId. Compare returns -1, 0 or 1. Since ulong.MaxValue compares above 0, the order is
 * unsigned, and ToString wraps the value in parentheses.
 */
using Autodesk.Gis.Map.Utilities;
using Xunit;

public class MapIdTests
{
    static MapId Id(ulong v) => new MapId { OldId = v };

    [Fact]
    public void Comparisons()
    {
        Assert.True(Id(42) == Id(42));
        Assert.False(Id(42) != Id(42));
        Assert.True(Id(1) != Id(2));
        Assert.True(Id(1) <= Id(2) && Id(2) <= Id(2) && !(Id(3) <= Id(2)));
        Assert.True(Id(2) >= Id(1) && Id(2) >= Id(2) && !(Id(1) >= Id(2)));
        Assert.Equal(-1, Id(1).Compare(Id(2)));
        Assert.Equal(0, Id(7).Compare(Id(7)));
        Assert.Equal(1, Id(ulong.MaxValue).Compare(Id(0)));
        Assert.Equal(Id(9).GetHashCode(), Id(9).GetHashCode());
        Assert.Equal("(42)", Id(42).ToString());
    }
}
