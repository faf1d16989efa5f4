using System;

namespace IXRITRA.Funktionen
{
    public class Mathe
    {
        /// <summary>konstante zur Bogenmaßumrechung.</summary>
        public const double RadInGrad = 180 / Math.PI;

        /// <summary>
        /// Bogenmaß zu Grad
        /// </summary>
        public static double BogenmaßZuGrad(double value)
        {
            return value * RadInGrad;
        }

        /// <summary>
        /// Grad zu Bogenmaß
        /// </summary>
        public static double GradZoBogenmaß(double value)
        {
            return value / RadInGrad;
        }


    }
}
