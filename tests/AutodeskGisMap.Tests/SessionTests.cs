using Autodesk.Gis.Map;
using Xunit;

[Collection("Host")]
public class SessionTests
{
    [Fact]
    public void TheSessionIsTheSameObjectEveryTime()
    {
        MapApplication first = HostMapApplicationServices.Application;
        Assert.NotNull(first);
        Assert.Same(first, HostMapApplicationServices.Application);
        Assert.Equal(first.UnmanagedObject, HostMapApplicationServices.Application.UnmanagedObject);
    }

    [Fact]
    public void SessionOptionsKeepWhatIsSet()
    {
        var options = HostMapApplicationServices.Application.Options;
        options.QueryFileDirectory = "queries";
        Assert.Equal("queries", options.QueryFileDirectory);
        Assert.Equal("queries", HostMapApplicationServices.Application.GetStringOptionValue("QueryFileDirectory"));
    }
}
