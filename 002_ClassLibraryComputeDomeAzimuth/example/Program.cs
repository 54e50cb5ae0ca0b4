using System;
using System.Globalization;
using ClassLibrary_ComputeDomeAzimuth;

// Example caller of ComputeDomeAzimuthRS: a German mount 0.5 m west of a 2.5 m dome's centre,
// latitude 50, LST 6 h, telescope at RA 4 h, Dec 30, pier side 1.
class Program
{
    static void Main()
    {
        var r = 2.5.ComputeDomeAzimuthRS(50.0, 15.0, 6.0, 4.0, 30.0, 1, -0.5, 0.0, 0.3, 0.4);
        Console.WriteLine(string.Format(CultureInfo.InvariantCulture,
            "scope az {0:F2} alt {1:F2} -> dome az {2:F2} alt {3:F2}",
            r.fromScopeAzimuth, r.fromScopeAltitude, r.forDomeAzimuth, r.forDomeAltitude));
    }
}
