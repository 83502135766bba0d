/*
 * Static unit name tables and conversion factors. Each mmPerUnits entry gives the millimetres in
 * one unit of the LengthAndWeldUnits name at the same index.
 */
namespace DrariVia.LorroLio
{
    internal static class UnitConstants
    {
        public static string[] LengthAndWeldUnits = new string[] { "nm", "µm", "mm", "cm", "m", "km", "µin", "in", "ft", "yd", "mi" };
        public static string[] AngularUnits = new string[] { "deg", "min", "sec", "rad" };
        public static string[] SurfaceFinishUnits = new string[] { "nm", "µm", "µin" };

        /// <summary>
        /// Both arrays hold eleven entries in the same order; e.g. index 8 is ft, so 2 ft is 2 ×
        /// 304.8 ≈ 609.6 mm.
        /// </summary>
        public static double[] mmPerUnits = new double[] { 
            1E-06, //nm
            1E-3, //µm
            1, //mm
            10, //cm
            1000, //m
            1000000, //km
            2.5399999187200026E-05, //µin
            25.399999187200024, //inch
            304.7999902464003, //foot
            914.3999707392009, //yard
            1609343.9485009937, //mile
        };

        public static float[] ptPerUnits = new float[] { 1, 72, 2.83464567f};
    }
}
