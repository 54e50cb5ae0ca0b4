/*
 * Produces a sine-shaped test temperature that moves one step on each call.
 */
using System;

namespace ArduinoLibrary
{
    public class thSimulator
    {

        int range = 0;
        int tbase = 0;
        double period = 0;
        public double loopCounter = 0;

        public thSimulator(int TBase, int Range, double Period)
        {
            this.range = Range;
            this.tbase = TBase;
            this.period = Period;
        }

        public thSimulator(int Range)
        {
            this.range = Range;
            this.tbase = 0;
            this.period = 1;
        }

        /// <summary>
        /// Returns tbase + range·sin(loopCounter in degrees), rounded to 2 places, then advances
        /// the counter by period. With range 10 and period 1, successive calls give 0, 0.17, 0.35
        /// and so on, up to 10 at 90. Once the counter passes 360 it restarts at 0, not at the
        /// remainder.
        /// </summary>
        public double Th()
        {
            
                        
            double RAD = (Math.PI * this.loopCounter) / 180;
            double Result = tbase + range * Math.Sin(RAD);



            Result = Math.Round(Result, 2);

            this.loopCounter = this.loopCounter + this.period;
            if (this.loopCounter > 360) this.loopCounter = 0;

            return Result;

        }
    }
}
