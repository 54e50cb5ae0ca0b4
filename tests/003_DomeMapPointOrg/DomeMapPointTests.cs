/*
 * Builds a map of telescope-to-dome positions with DomeMapPoint_Dll and checks calculate in three
 * cases: between points, near a stored point, and outside all points or on an empty map, where
 * both dome values come back as -1. It also checks a map with unused slots whose points span 0
 * degrees.
 */
using DomeMapPoint_Org;
using Xunit;

public class DomeMapPointTests
{
    static DomeMapPoint_Dll Map()
    {
        var map = new DomeMapPoint_Dll();
        map.init(4, 0);
        // Each dome azimuth lies 2 degrees past the telescope azimuth.
        map.addPoint(false, 10, 20, 12, 20);
        map.addPoint(false, 40, 20, 42, 20);
        map.addPoint(false, 25, 50, 27, 50);
        map.addPoint(false, 60, 60, 62, 60);
        return map;
    }

    [Fact]
    public void InsideThePointsTheDomePositionIsInterpolated()
    {
        // (25, 30) lies among the first three points. Since every dome azimuth there is the
        // telescope azimuth + 2, any weighted blend of them gives 25 + 2 = 27.
        Point p = Map().calculate(false, 25, 30, 0.1, 100);
        Assert.Equal(27, p.D_az, 6);
    }

    [Fact]
    public void NearAPointItsDomePositionIsTaken()
    {
        // 40.05 lies 0.05 from the point (40, 20). An interpolated answer would be 42.05, so the
        // exact 42 shows that the stored point itself is taken.
        Point p = Map().calculate(false, 40.05, 20, 0.1, 100);
        Assert.Equal(42, p.D_az);
        Assert.Equal(20, p.D_alt);
    }

    [Fact]
    public void OutsideThePointsNothingIsFound()
    {
        Point p = Map().calculate(false, 200, 10, 0.1, 5);
        Assert.Equal(-1, p.D_az);
        Assert.Equal(-1, p.D_alt);
        Assert.Equal(-1, new DomeMapPoint_Dll().calculate(true, 25, 30, 0.1, 100).D_az);
    }

    [Fact]
    public void APartlyFilledMapUsesOnlyItsOwnPointsAndSnapsWithin0To360()
    {
        // Room for five points, four added; each dome azimuth lies 15 degrees past the telescope
        // azimuth, and (350, 10) is stored with dome azimuth 365.
        var map = new DomeMapPoint_Dll();
        map.init(5, 0);
        map.addPoint(false, 340, 0, 355, 0);
        map.addPoint(false, 20, 0, 35, 0);
        map.addPoint(false, 0, 20, 15, 20);
        map.addPoint(false, 350, 10, 5, 10);
        // Expected 16 is 1 + 15, the same offset as every stored point, across the 0 degree wrap.
        Point p = map.calculate(false, 1, 5, 0.1, 100);
        Assert.Equal(16, p.D_az, 6);
        Assert.Equal(5, p.D_alt, 6);
        Assert.Equal(5, map.calculate(false, 350, 10, 0.1, 100).D_az, 6);
    }
}
