// Stand-in for the maker's 3D scene engine GARLERIX.Eagle: materials and their drawing modes, with only the
// members that GARLERIX.AllaVo calls. They hold their settings; nothing is drawn.
namespace GARLERIX.Eagle.SceneEngine
{
    public enum DepthTestMode
    {
        Unspecified = 0,
        Default = 1,
        Enable = 2,
        Enabled = Enable,
        DepthTestEnable = Enable,
        Lessthanorequal = 3,
        AlwaysFront = 4,
        Keep_Old = 5
    }

    public enum LightMode
    {
        Unspecified = 0,
        Default = 1,
        Disable = 2,
        LightEnable = 3,
        Static_Or_Dynamic_Light = 4,
        Scene = 5
    }

    public abstract class Material
    {
    }

    /// <summary>Material of the faces: colour and lighting factors.</summary>
    public class BaseSpecularMaterial : Material
    {
        public Color.RGBA Albedo { get; set; }
        public double Ambient { get; set; }
        public double Diffuse { get; set; }
        public double Specular { get; set; }
        public double Shininess { get; set; }
        public double Emission { get; set; }
        public DepthTestMode DepthTest { get; set; }

        /// <summary>0 is opaque, 1 invisible.</summary>
        public double Transparency { get; set; }

        /// <summary>1 - Transparency.</summary>
        public double Opacity
        {
            get { return 1 - Transparency; }
            set { Transparency = 1 - value; }
        }
    }

    /// <summary>Material of the lines and outlines: each colour channel 0 to 1, or 0 to 255 through its Int.</summary>
    public class Material2D
    {
        public double Red { get; set; }
        public double Green { get; set; }
        public double Blue { get; set; }
        public double Alpha { get; set; }
        public double LineWidth { get; set; }
        public LightMode Lighting { get; set; }
        public DepthTestMode DepthTest { get; set; }

        public int RedInt
        {
            get { return (int)System.Math.Round(Red * 255); }
            set { Red = value / 255.0; }
        }

        public int GreenInt
        {
            get { return (int)System.Math.Round(Green * 255); }
            set { Green = value / 255.0; }
        }

        public int BlueInt
        {
            get { return (int)System.Math.Round(Blue * 255); }
            set { Blue = value / 255.0; }
        }
    }
}
