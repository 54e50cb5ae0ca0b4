/*
 * Turns a telescope's equatorial pointing and mount geometry into the azimuth a dome slit must
 * face. ComputeDomeAzimuthRS builds a unit pointing vector in the horizon frame from hour angle
 * and declination. It picks a spin angle from pier side and hour angle to offset the optical axis
 * start point from the mount head. It then intersects that ray with a sphere of radius RDome
 * centred on the origin. Angles are degrees, except LST and scopeRA in hours.
 */
using System;
using MathNet.Numerics.LinearAlgebra.Double;
using MathNet.Numerics.LinearAlgebra;

namespace ClassLibrary_ComputeDomeAzimuth
{
    public static class ComputeDomeRS
    {
        /// <summary>
        /// All values in degrees; hourAngle is unwrapped and scopeAngle is the spin used for the
        /// axis offset.
        /// </summary>
        public struct DomeResult
        {
            public double fromScopeAzimuth;
            public double fromScopeAltitude;
            public double forDomeAzimuth;
            public double forDomeAltitude;
            public Double hourAngle;
            public Double scopeAngle;
        }
        /// <summary>
        /// xHead, yHead, zHead and rScopeOrigin must share RDome's length unit, as all enter one
        /// distance equation.
        /// </summary>
        public static DomeResult ComputeDomeAzimuthRS(this double RDome, double siteLatitude, double siteLongitude, double LST, double scopeRA, double scopeDEC, int pierSide, double xHead, double yHead, double zHead, double rScopeOrigin)
        {
            
            double scopeRADegrees = scopeRA * 15.0;
            Char observationState;

            double spinScopeOrigin = 0;
            double fromScopeAzimuth=0;
            double fromScopeAltitude=0;
            double forDomeAzimuth=0;
            double forDomeAltitude=0;
            Double hourAngle;
            Double scopeAngle;
            double alpha, beta, gamma;
            Double x0, y0, z0;
            Double t, z_dome, y_dome, x_dome;

            //compute hour angle
            Double lstDegrees = LST * 15.0;
            // Not wrapped, so it may be negative: LST 2 h and RA 4 h give -30.
            hourAngle = (lstDegrees - scopeRADegrees);

            //compute scope pointing direction
            double gamma1 = Math.Cos(hourAngle * 0.017453292519943295) * Math.Cos(scopeDEC * 0.017453292519943295);
            double beta1 = Math.Sin(hourAngle * 0.017453292519943295) * Math.Cos(scopeDEC * 0.017453292519943295);
            double alpha1 = Math.Sin(scopeDEC * 0.017453292519943295);
            //  transform to Mount Local Setting reference framein order to take elevation into account:
            // store scope pointing direction vector in ca_lmbda: 
            gamma = gamma1 * Math.Cos((90.0 - siteLatitude) * 0.017453292519943295) - alpha1 * Math.Sin((90.0 - siteLatitude) * 0.017453292519943295);
            // Rotating by the colatitude about the beta axis makes alpha the sine of altitude.
            beta = beta1;
            alpha = gamma1 * Math.Sin((90.0 - siteLatitude) * 0.017453292519943295) + alpha1 * Math.Cos((90.0 - siteLatitude) * 0.017453292519943295);
            var cLambda = new DenseVector(3);
            cLambda[0] = -beta;
            cLambda[1] = -gamma;
            cLambda[2] = alpha;
            //normalize scope pointing direction vector:
            cLambda.Normalize(2);


            //compute Telescope Azimuth

            fromScopeAzimuth = Math.Atan2(beta, gamma) * 57.29577951308232 + 180.0;
            // Atan2 returns -180..180, so adding 180 gives an azimuth in 0..360.
            fromScopeAltitude = Math.Asin(alpha) * 57.29577951308232;

            // Shifts by one turn only, so -30 becomes 330.
            Double hourAngleWithRange = hourAngle;
            if (hourAngleWithRange < 0)
                hourAngleWithRange += 360.0;
            if (hourAngleWithRange > 360.0)
                hourAngleWithRange -= 360.0;

            spinScopeOrigin = 0;
            observationState = 'S';

            //observing on X axis wedge East side
            if (pierSide == 1)
            {
                // HA of exactly 90 or 270 matches no branch and keeps spin 0 and 'S'; HA 120 gives
                // 'N' and spin -30.
                if (hourAngleWithRange > 90.0 & hourAngleWithRange < 270.0)
                {
                    observationState = 'N';
                    spinScopeOrigin = 90.0 - hourAngleWithRange;
                }
                if (hourAngleWithRange > 270.0 & hourAngleWithRange <= 360.0)
                {
                    observationState = 'S';
                    spinScopeOrigin = 270.0 - hourAngleWithRange;
                }
                if (hourAngleWithRange >= 0 & hourAngleWithRange < 90.0)
                {
                    observationState = 'S';
                    spinScopeOrigin = -90.0 - hourAngleWithRange;
                }
            }
            else
            {
                // Here only HA exactly 270 keeps the defaults; HA 60 gives spin 30.
                if (hourAngleWithRange >= 0.0 & hourAngleWithRange <= 90.0)
                {
                    observationState = 'N';
                    spinScopeOrigin = 90.0 - hourAngleWithRange;
                }
                if (hourAngleWithRange > 270.0 & hourAngleWithRange <= 360.0)
                {
                    observationState = 'N';
                    // 450 - HA keeps the spin between 90 and 180 for HA in (270, 360], continuing
                    // into the 90..0 range used just after meridian.
                    spinScopeOrigin = 450.0 - hourAngleWithRange;
                }
                if (hourAngleWithRange > 90.0 & hourAngleWithRange < 270.0)
                {
                    observationState = 'S';
                    spinScopeOrigin = 270.0 - hourAngleWithRange;
                }
            }

            // Unit length, since sin²s + cos²s(sin²lat + cos²lat) = 1, so rScopeOrigin is the full
            // offset.
            var cLambdaOrigin = new DenseVector(new double[] { Math.Sin(spinScopeOrigin * 0.017453292519943295), -Math.Sin(siteLatitude * 0.017453292519943295) * Math.Cos(spinScopeOrigin * 0.017453292519943295), Math.Cos(siteLatitude * 0.017453292519943295) * Math.Cos(spinScopeOrigin * 0.017453292519943295) });

            x0 = xHead + cLambdaOrigin[0] * rScopeOrigin;
            y0 = yHead + cLambdaOrigin[1] * rScopeOrigin;
            z0 = zHead + cLambdaOrigin[2] * rScopeOrigin;

            var cP_1 = new DenseVector(new double[] { x0, y0, z0 });
            var cP_0 = new DenseVector(3);

            var cP_diff = cP_1 - cP_0;
            var y = cLambda.DotProduct(cP_diff);
            // From |P + tλ|² = R² with unit λ: t = -y ± sqrt(y² − |P|² + R²).
            var x = y * y - cP_diff.Norm(2) * cP_diff.Norm(2) + RDome * RDome;

            // Larger root, the forward hit from inside the dome; a negative x makes Math.Sqrt
            // return NaN, which reaches forDomeAzimuth.
            t = -y + Math.Sqrt(x);

            x_dome = cP_0[0] + cP_1[0] + cLambda[0] * t;
            y_dome = cP_0[1] + cP_1[1] + cLambda[1] * t;
            z_dome = cP_0[2] + cP_1[2] + cLambda[2] * t;

            forDomeAzimuth = Math.Atan2(-x_dome, -y_dome) * 57.29577951308232 + 180.0;

            // Set from declination, not z_dome: dec 30 gives -60 for 'S' and 60 for 'N'.
            if (observationState == 'S')
                forDomeAltitude = scopeDEC - 90.0;
            else
                forDomeAltitude = 90.0 - scopeDEC;

            scopeAngle = spinScopeOrigin;
            DomeResult result = new DomeResult {fromScopeAzimuth = fromScopeAzimuth,fromScopeAltitude = fromScopeAltitude,forDomeAzimuth = forDomeAzimuth,forDomeAltitude = forDomeAltitude,hourAngle = hourAngle, scopeAngle = scopeAngle };
            return result;
        }


    }
}
