using ClassLibrary_ComputeDomeAzimuth;
using Xunit;

public class ComputeDomeRSTests
{
    [Fact]
    public void ScopeOnTheMeridianAtDomeCentrePointsTheDomeSouth()
    {
        // By hand: hour angle 0 at latitude 50 with declination 10 gives altitude 90 - 50 + 10 = 50,
        // azimuth 180; with the mount at the dome centre the slit azimuth is the scope azimuth.
        var r = 5.0.ComputeDomeAzimuthRS(50, 15, 3.0, 3.0, 10, 0, 0, 0, 0, 0);
        Assert.Equal(0, r.hourAngle, 9);
        Assert.Equal(50, r.fromScopeAltitude, 9);
        Assert.Equal(180, r.fromScopeAzimuth, 9);
        Assert.Equal(180, r.forDomeAzimuth, 9);
    }

    [Fact]
    public void OnTheWestPierSideTheSlitFollowsTheScopeAcrossTheMeridian()
    {
        // A 1 m Dec arm in a 5 m dome: 0.1 degree of hour angle either side of the meridian moves
        // the slit by a fraction of a degree. At the meridian the two pier sides hold the tube on
        // opposite sides of the polar axis, so their slits mirror about south.
        double before = 5.0.ComputeDomeAzimuthRS(50, 15, 3.0, 3.0 + 0.1 / 15, 10, 0, 0, 0, 0, 1).forDomeAzimuth;
        double after = 5.0.ComputeDomeAzimuthRS(50, 15, 3.0, 3.0 - 0.1 / 15, 10, 0, 0, 0, 0, 1).forDomeAzimuth;
        Assert.InRange(after - before, -0.5, 0.5);
        double west = 5.0.ComputeDomeAzimuthRS(50, 15, 3.0, 3.0, 10, 0, 0, 0, 0, 1).forDomeAzimuth;
        double east = 5.0.ComputeDomeAzimuthRS(50, 15, 3.0, 3.0, 10, 1, 0, 0, 0, 1).forDomeAzimuth;
        Assert.Equal(360 - east, west, 9);
    }
}
