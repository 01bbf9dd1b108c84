// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: its Math, with only the members that GARLERIX.AllaVo
// calls. (Files that import GARLERIX.Eagle reach these through the bare name Math.)
namespace GARLERIX.Eagle
{
    public static class Math
    {
        /// <summary>Length and angle tolerance of the engine.</summary>
        public const double EPSILON = 1e-9;

        public const double PI = System.Math.PI;

        public static double Abs(double value) => System.Math.Abs(value);

        public static double Sqrt(double value) => System.Math.Sqrt(value);

        public static double Cos(double angle) => System.Math.Cos(angle);

        public static double Sin(double angle) => System.Math.Sin(angle);

        public static double Atan(double value) => System.Math.Atan(value);

        public static double Min(params double[] values)
        {
            double min = values[0];
            foreach (double v in values) min = System.Math.Min(min, v);
            return min;
        }

        public static double Max(params double[] values)
        {
            double max = values[0];
            foreach (double v in values) max = System.Math.Max(max, v);
            return max;
        }
    }
}
