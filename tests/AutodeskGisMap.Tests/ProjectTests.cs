using System.Linq;
using Autodesk.AutoCAD;
using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.Gis.Map;
using Autodesk.Gis.Map.Project;
using Xunit;

[Collection("Host")]
public class ProjectTests
{
    static ProjectModel[] Projects() => HostMapApplicationServices.Application.Projects.Cast<ProjectModel>().ToArray();

    [Fact]
    public void ProjectsFollowTheHostDrawingsAndOnlyTheActiveOneHasServices()
    {
        Host.Start(null, null);
        var ps = Projects();
        Assert.Equal(2, ps.Length);
        Assert.Equal(new[] { false, true }, ps.Select(p => p.Active));
        Assert.NotNull(ps[1].Annotations); Assert.NotNull(ps[1].PlotSetManagement); Assert.NotNull(ps[1].Filters); Assert.NotNull(ps[1].Topologies);
        Assert.Null(ps[0].Annotations); Assert.Null(ps[0].PlotSetManagement); Assert.Null(ps[0].Filters); Assert.Null(ps[0].Topologies);
        Host.Type("SWITCH 1");
        Assert.True(ps[0].Active); Assert.False(ps[1].Active);
        Assert.NotNull(ps[0].Topologies); Assert.Null(ps[1].Topologies);
        Host.Type("CLOSE");
        Assert.Same(ps[1], Projects().Single());
        Assert.True(ps[1].Active);
    }
}
