// Stand-in for the DevExpress WinForms controls (this file: appearances, look and feel, images,
// tool tips), written from what MeSupport's dialogs call and nothing more. DevExpress is served by
// no package registry here and does not run on Mono, so each type does its work through the plain
// WinForms control or component that does the same job; skins are kept as names and not drawn.
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True, False, Default }
    public enum HorzAlignment { Default, Near, Center, Far }
    public enum VertAlignment { Default, Top, Center, Bottom }
    public enum WordWrap { Default, Wrap, NoWrap }
    public enum HKeyPrefix { Default, None }
    public enum ToolTipStyle { Default, Windows7 }
    public enum ToolTipType { Default, SuperTip }

    /// <summary>Colours, font and text layout of a control (or of one of its states). A colour or
    /// font set here goes at once to the Target control; Changed lets the owner apply the rest.</summary>
    public class AppearanceObject
    {
        Color fore, back, back2, border;
        Font font;
        internal Control Target;
        internal Action Changed;

        public AppearanceObject() { TextOptions = new TextOptions(this); }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; }
        public Color ForeColor { get => fore; set { fore = value; if (Target != null) Target.ForeColor = value; OnChanged(); } }
        public Color BackColor { get => back; set { back = value; if (Target != null) Target.BackColor = value; OnChanged(); } }
        /// <summary>End colour of a gradient; a cell painted with only this colour set takes it.</summary>
        public Color BackColor2 { get => back2; set { back2 = value; OnChanged(); } }
        public Color BorderColor { get => border; set { border = value; OnChanged(); } }
        public Font Font { get => font; set { font = value; if (Target != null) Target.Font = value; OnChanged(); } }

        internal void OnChanged() => Changed?.Invoke();

        /// <summary>Puts the colours, font and alignment that are set into a grid cell style.</summary>
        internal void ApplyTo(DataGridViewCellStyle style)
        {
            Color b = back.IsEmpty ? back2 : back;
            if (!b.IsEmpty) style.BackColor = b;
            if (!fore.IsEmpty) style.ForeColor = fore;
            if (font != null) style.Font = font;
            if (TextOptions.HAlignment != HorzAlignment.Default || TextOptions.VAlignment != VertAlignment.Default)
                style.Alignment = (DataGridViewContentAlignment)TextOptions.Align(ContentAlignment.MiddleLeft);
        }
    }

    public class AppearanceOptions
    {
        public bool UseForeColor { get; set; }
        public bool UseBackColor { get; set; }
        public bool UseBorderColor { get; set; }
        public bool UseFont { get; set; }
        public bool UseTextOptions { get; set; }
    }

    public class TextOptions
    {
        readonly AppearanceObject owner;
        HorzAlignment h;
        VertAlignment v;
        internal TextOptions(AppearanceObject owner) { this.owner = owner; }
        public HorzAlignment HAlignment { get => h; set { h = value; owner.OnChanged(); } }
        public VertAlignment VAlignment { get => v; set { v = value; owner.OnChanged(); } }
        public WordWrap WordWrap { get; set; }
        public HKeyPrefix HotkeyPrefix { get; set; }

        /// <summary>The alignment as a ContentAlignment (whose values DataGridViewContentAlignment
        /// shares); a direction left at Default keeps the one of dflt.</summary>
        internal ContentAlignment Align(ContentAlignment dflt)
        {
            int d = (int)dflt, row = d >= 256 ? 2 : d >= 16 ? 1 : 0, bit = d >> (row * 4), col = bit == 4 ? 2 : bit - 1;
            if (h != HorzAlignment.Default) col = (int)h - 1;
            if (v != VertAlignment.Default) row = (int)v - 1;
            return (ContentAlignment)(1 << (row * 4 + col));
        }
    }

    /// <summary>An image strip read from a resource: one PNG (or other GDI+ image) holding the
    /// collection's images side by side, each ImageCollection.ImageSize wide and high (a row of n
    /// 32x32 images is 32n x 32). A .resx holds it as a file reference of this type, which builds
    /// it through the Stream constructor.</summary>
    public class ImageCollectionStreamer
    {
        public ImageCollectionStreamer(Stream stream)
        {
            using (var image = Image.FromStream(stream)) Strip = new Bitmap(image);
        }
        public Bitmap Strip { get; }
    }

    /// <summary>A list of same-size images, kept in a WinForms ImageList.</summary>
    public class ImageCollection : Component, ISupportInitialize
    {
        readonly ImageList list = new ImageList { ColorDepth = ColorDepth.Depth32Bit };
        ImageCollectionStreamer stream;

        public ImageCollection() { }
        public ImageCollection(IContainer container) { container?.Add(this); }
        public Size ImageSize { get => list.ImageSize; set => list.ImageSize = value; }
        public ImageList.ImageCollection Images => list.Images;

        /// <summary>Setting it replaces the images with the strip cut into ImageSize tiles, left to
        /// right and then top to bottom.</summary>
        public ImageCollectionStreamer ImageStream
        {
            get => stream;
            set
            {
                stream = value;
                list.Images.Clear();
                if (value == null) return;
                Bitmap s = value.Strip;
                Size z = ImageSize;
                for (int y = 0; y + z.Height <= s.Height; y += z.Height)
                    for (int x = 0; x + z.Width <= s.Width; x += z.Width)
                        list.Images.Add(s.Clone(new Rectangle(x, y, z.Width, z.Height), s.PixelFormat));
            }
        }

        public void BeginInit() { }
        public void EndInit() { }
        protected override void Dispose(bool disposing)
        {
            if (disposing) list.Dispose();
            base.Dispose(disposing);
        }
    }

    /// <summary>Tool tips, shown by the WinForms ToolTip.</summary>
    public class ToolTipController : ToolTip
    {
        public ToolTipController(IContainer container) : base(container) { }
        public DefaultBoolean CloseOnClick { get; set; }
        public bool Rounded { get => IsBalloon; set => IsBalloon = value; }
        public ToolTipStyle ToolTipStyle { get; set; }
        public ToolTipType ToolTipType { get; set; }
    }
}

namespace DevExpress.Utils.Behaviors
{
    /// <summary>Holds control behaviours; the dialogs attach none.</summary>
    public class BehaviorManager : Component, ISupportInitialize
    {
        public BehaviorManager(IContainer container) { container?.Add(this); }
        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace DevExpress.Utils.Drawing
{
    /// <summary>Shows a control's hovered, pressed and disabled appearances while it is in that
    /// state: the colours and font that the state's appearance sets replace the normal ones, which
    /// come back when the state ends.</summary>
    public class StateAppearances
    {
        readonly Control c;
        readonly AppearanceObject normal;
        bool over;

        public StateAppearances(Control control, AppearanceObject normalAppearance)
        {
            c = control;
            normal = normalAppearance;
            c.MouseEnter += (s, e) => { over = true; Show(Hovered, Hovered); };
            c.MouseLeave += (s, e) => { over = false; Show(normal, Hovered); };
            c.MouseDown += (s, e) => Show(Pressed, Pressed);
            c.MouseUp += (s, e) => { Show(normal, Pressed); if (over) Show(Hovered, Hovered); };
            c.EnabledChanged += (s, e) => Show(c.Enabled ? normal : Disabled, Disabled);
        }
        public AppearanceObject Hovered { get; } = new AppearanceObject();
        public AppearanceObject Pressed { get; } = new AppearanceObject();
        public AppearanceObject Disabled { get; } = new AppearanceObject();

        /// <summary>Gives the control the values of a for each value that mask sets.</summary>
        void Show(AppearanceObject a, AppearanceObject mask)
        {
            if (!mask.ForeColor.IsEmpty) c.ForeColor = a.ForeColor;
            if (!mask.BackColor.IsEmpty) c.BackColor = a.BackColor;
            if (mask.Font != null) c.Font = a.Font;
        }
    }
}

namespace DevExpress.LookAndFeel
{
    /// <summary>Skin settings, kept as plain values: this stand-in draws no skins.</summary>
    public class UserLookAndFeel
    {
        public string SkinName { get; set; }
        public bool UseDefaultLookAndFeel { get; set; } = true;
        public bool UseWindowsXPTheme { get; set; }
    }
}
