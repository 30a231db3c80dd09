// Stand-in for DevExpress.Utils / DevExpress.LookAndFeel (DevExpress, not to be had here): the enums and
// appearance settings the project's forms set.
using System.Drawing;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True = 0, False = 1, Default = 2 }
    public enum HorzAlignment { Default = 0, Near = 1, Center = 2, Far = 3 }

    public class TextOptions { public HorzAlignment HAlignment { get; set; } }
    public class AppearanceOptions { public bool UseBackColor { get; set; } public bool UseForeColor { get; set; } public bool UseTextOptions { get; set; } }

    /// <summary>Colours and text alignment of a cell, header or row.</summary>
    public class AppearanceObject
    {
        Color back = Color.Empty, fore = Color.Empty;
        public Color BackColor { get => back; set { back = value; Options.UseBackColor = !value.IsEmpty; } }
        public Color ForeColor { get => fore; set { fore = value; Options.UseForeColor = !value.IsEmpty; } }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; } = new TextOptions();
        internal AppearanceObject Clone()
        {
            var a = new AppearanceObject { back = back, fore = fore };
            a.Options.UseBackColor = Options.UseBackColor; a.Options.UseForeColor = Options.UseForeColor;
            a.Options.UseTextOptions = Options.UseTextOptions; a.TextOptions.HAlignment = TextOptions.HAlignment;
            return a;
        }
    }
}

namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { Flat = 0, UltraFlat = 1, Style3D = 2, Office2003 = 3, Skin = 4 }

    /// <summary>Border style of a control: Style3D draws a sunken border, the flat styles a single line.</summary>
    public class UserLookAndFeel
    {
        readonly System.Windows.Forms.Control owner;
        LookAndFeelStyle style = LookAndFeelStyle.Flat;
        public UserLookAndFeel(System.Windows.Forms.Control owner) { this.owner = owner; }
        public LookAndFeelStyle Style { get => style; set { style = value; owner?.Invalidate(); } }
        public bool UseDefaultLookAndFeel { get; set; } = true;
    }
}
