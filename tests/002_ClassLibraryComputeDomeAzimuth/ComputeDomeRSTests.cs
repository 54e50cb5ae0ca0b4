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
}
