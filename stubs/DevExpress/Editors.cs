// Stand-in for the DevExpress WinForms controls (this file: forms, editors, tabs, wait form),
// written from what MeSupport's dialogs call and nothing more. DevExpress is served by no package
// registry here and does not run on Mono, so each control is the WinForms control that does the
// same job (Form, Label, Button, Panel, PictureBox, CheckBox, TabControl, MessageBox).
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraWaitForm;

namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles { Default, NoBorder, HotFlat, UltraFlat }
    public enum CameraMenuItemVisibility { Auto }
}

namespace DevExpress.XtraEditors
{
    public enum LabelAutoSizeMode { Default, None, Horizontal, Vertical }
    public enum ImageLocation { Default, MiddleCenter }
    public enum FormBorderEffect { Default, Shadow }

    static class Border
    {
        /// <summary>NoBorder draws none, Default the control's own, any other style a single line.</summary>
        internal static BorderStyle Of(BorderStyles style, BorderStyle dflt) =>
            style == BorderStyles.NoBorder ? BorderStyle.None : style == BorderStyles.Default ? dflt : BorderStyle.FixedSingle;
    }

    public class XtraForm : Form
    {
        public XtraForm() { Appearance = new AppearanceObject { Target = this }; }
        public AppearanceObject Appearance { get; }
        public FormBorderEffect FormBorderEffect { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }

    public class LabelControl : Label
    {
        readonly StateAppearances states;
        LabelAutoSizeMode sizeMode;
        BorderStyles border;

        public LabelControl()
        {
            Appearance = new AppearanceObject { Target = this };
            Appearance.Changed = () => TextAlign = Appearance.TextOptions.Align(ContentAlignment.TopLeft);
            Fit();
            states = new StateAppearances(this, Appearance);
        }
        public AppearanceObject Appearance { get; }
        public AppearanceObject AppearanceHovered => states.Hovered;
        public AppearanceObject AppearancePressed => states.Pressed;
        public AppearanceObject AppearanceDisabled => states.Disabled;
        /// <summary>Default and Horizontal size an undocked label to its text; None and Vertical, or
        /// docking, keep the size it is given.</summary>
        public LabelAutoSizeMode AutoSizeMode { get => sizeMode; set { sizeMode = value; Fit(); } }
        void Fit() => AutoSize = (sizeMode == LabelAutoSizeMode.Default || sizeMode == LabelAutoSizeMode.Horizontal) && Dock == DockStyle.None;
        protected override void OnDockChanged(EventArgs e) { Fit(); base.OnDockChanged(e); }
        public new BorderStyles BorderStyle { get => border; set { border = value; base.BorderStyle = Border.Of(value, System.Windows.Forms.BorderStyle.None); } }
        public bool LineVisible { get; set; }
        public bool ShowLineShadow { get; set; }
        public bool ShowToolTips { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }

    /// <summary>A flat Button whose appearances colour it, also while hovered and pressed.</summary>
    public class SimpleButton : Button
    {
        readonly StateAppearances states;
        BorderStyles style;

        public SimpleButton()
        {
            FlatStyle = FlatStyle.Flat;
            UseVisualStyleBackColor = false;
            Appearance = new AppearanceObject { Target = this };
            Appearance.Changed = () => TextAlign = Appearance.TextOptions.Align(ContentAlignment.MiddleCenter);
            states = new StateAppearances(this, Appearance);
            ImageOptions = new SimpleButtonImageOptions(this);
        }
        public AppearanceObject Appearance { get; }
        public AppearanceObject AppearanceHovered => states.Hovered;
        public AppearanceObject AppearancePressed => states.Pressed;
        public BorderStyles ButtonStyle { get => style; set { style = value; FlatAppearance.BorderSize = value == BorderStyles.NoBorder ? 0 : 1; } }
        public SimpleButtonImageOptions ImageOptions { get; }
        public DefaultBoolean ShowFocusRectangle { get; set; }
        public bool ShowToolTips { get; set; }
    }

    public class SimpleButtonImageOptions
    {
        readonly Button button;
        ImageLocation location;
        internal SimpleButtonImageOptions(Button owner) { button = owner; }
        public Image Image { get => button.Image; set => button.Image = value; }
        public ImageLocation Location { get => location; set { location = value; button.ImageAlign = ContentAlignment.MiddleCenter; } }
    }

    public class PanelControl : Panel, ISupportInitialize
    {
        BorderStyles border;
        public PanelControl()
        {
            Appearance = new AppearanceObject { Target = this };
            BorderStyle = BorderStyles.Default;
        }
        public AppearanceObject Appearance { get; }
        public new BorderStyles BorderStyle { get => border; set { border = value; base.BorderStyle = Border.Of(value, System.Windows.Forms.BorderStyle.FixedSingle); } }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>A panel that scrolls to show controls larger than itself.</summary>
    public class XtraScrollableControl : Panel
    {
        public XtraScrollableControl()
        {
            AutoScroll = true;
            Appearance = new AppearanceObject { Target = this };
        }
        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }

    /// <summary>Settings object of an editor (its Properties), tied to the editor's control.</summary>
    public class EditorProperties : ISupportInitialize
    {
        protected readonly Control Owner;
        internal EditorProperties(Control owner) { Owner = owner; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class PictureEdit : PictureBox
    {
        public PictureEdit()
        {
            SizeMode = PictureBoxSizeMode.CenterImage;
            Properties = new PictureEditProperties(this);
        }
        public PictureEditProperties Properties { get; }
        /// <summary>The image shown, also given as the bytes of an image file.</summary>
        public object EditValue
        {
            get => Image;
            set => Image = value is byte[] bytes ? System.Drawing.Image.FromStream(new MemoryStream(bytes)) : value as Image;
        }
        public bool ShowToolTips { get; set; }
    }

    public class PictureEditProperties : EditorProperties
    {
        BorderStyles border;
        internal PictureEditProperties(PictureBox owner) : base(owner) { }
        public BorderStyles BorderStyle { get => border; set { border = value; ((PictureBox)Owner).BorderStyle = Border.Of(value, System.Windows.Forms.BorderStyle.None); } }
        public ImageCollection HtmlImages { get; set; }
        public CameraMenuItemVisibility ShowCameraMenuItem { get; set; }
    }

    public class CheckEdit : CheckBox
    {
        public CheckEdit() { Properties = new CheckEditProperties(this); }
        public CheckEditProperties Properties { get; }
    }

    public class CheckEditProperties : EditorProperties
    {
        internal CheckEditProperties(CheckBox owner) : base(owner) { }
        public string Caption { get => Owner.Text; set => Owner.Text = value; }
    }

    public static class XtraMessageBox
    {
        /// <summary>Shows a modal message box and returns the button clicked.</summary>
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) =>
            MessageBox.Show(text, caption, buttons, icon);
    }
}

namespace DevExpress.XtraTab
{
    public enum TabPageImagePosition { Default, Center }

    /// <summary>A TabControl that draws each tab header with its page's header appearance.</summary>
    public class XtraTabControl : TabControl, ISupportInitialize
    {
        public XtraTabControl() { DrawMode = TabDrawMode.OwnerDrawFixed; }
        public BorderStyles BorderStyle { get; set; }
        public BorderStyles BorderStylePage { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public TabPageImagePosition PageImagePosition { get; set; }
        public DefaultBoolean ShowTabHeader { get; set; }
        public XtraTabPage SelectedTabPage
        {
            get => SelectedTab as XtraTabPage;
            set { if (TabPages.Contains(value)) SelectedTab = value; }
        }
        public void BeginInit() { }
        public void EndInit() { }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            TabPage page = TabPages[e.Index];
            AppearanceObject a = e.Index == SelectedIndex ? (page as XtraTabPage)?.Appearance.HeaderActive : null;
            TextRenderer.DrawText(e.Graphics, page.Text, a?.Font ?? Font, e.Bounds,
                a == null || a.ForeColor.IsEmpty ? ForeColor : a.ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
            base.OnDrawItem(e);
        }
    }

    public class XtraTabPage : TabPage
    {
        public XtraTabPageAppearance Appearance { get; } = new XtraTabPageAppearance();
        public DefaultBoolean ShowCloseButton { get; set; }
    }

    public class XtraTabPageAppearance
    {
        /// <summary>How the header of the selected page is drawn.</summary>
        public AppearanceObject HeaderActive { get; } = new AppearanceObject();
    }
}

namespace DevExpress.XtraWaitForm
{
    /// <summary>A small borderless form showing a caption over a description, the base of a
    /// program's own wait forms. SplashScreenManager hands the texts to SetCaption and
    /// SetDescription, which a derived form may override.</summary>
    public class WaitForm : XtraEditors.XtraForm
    {
        readonly Label caption = new Label { Dock = DockStyle.Top, Height = 26, TextAlign = ContentAlignment.MiddleLeft };
        readonly Label description = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.TopLeft };

        public WaitForm()
        {
            FormBorderStyle = FormBorderStyle.None;
            ShowInTaskbar = false;
            BackColor = Color.White;
            ClientSize = new Size(300, 120);
            Padding = new Padding(12, 8, 12, 8);
            caption.Font = new Font(Font, FontStyle.Bold);
            Controls.Add(description);
            Controls.Add(caption);
        }
        public virtual void SetCaption(string caption) { this.caption.Text = caption; }
        public virtual void SetDescription(string description) { this.description.Text = description; }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            e.Graphics.DrawRectangle(Pens.Gray, 0, 0, Width - 1, Height - 1);
        }
    }
}

namespace DevExpress.XtraSplashScreen
{
    /// <summary>Shows a wait form of the given type over a form while the program works. The form
    /// runs on the calling thread, so it is repainted each time its texts change.</summary>
    public class SplashScreenManager : Component
    {
        readonly Form parent;
        readonly Type waitFormType;
        WaitForm form;

        /// <param name="flags">Display flags, not used by this stand-in.</param>
        public SplashScreenManager(Form parentForm, Type waitFormType, params bool[] flags)
        {
            parent = parentForm;
            this.waitFormType = waitFormType;
        }
        public int ClosingDelay { get; set; }
        public bool IsSplashFormVisible => form != null && form.Visible;

        /// <summary>Creates the wait form and shows it centred on the parent (or the screen).</summary>
        public void ShowWaitForm()
        {
            if (form != null) return;
            form = (WaitForm)Activator.CreateInstance(waitFormType);
            Rectangle r = parent.Visible ? parent.Bounds : Screen.PrimaryScreen.WorkingArea;
            form.StartPosition = FormStartPosition.Manual;
            form.Location = new Point(r.X + (r.Width - form.Width) / 2, r.Y + (r.Height - form.Height) / 2);
            form.TopMost = parent.TopMost;
            if (parent.Visible) form.Show(parent); else form.Show();
            form.Refresh();
        }
        public void SetWaitFormCaption(string caption) { form?.SetCaption(caption); form?.Refresh(); }
        public void SetWaitFormDescription(string description) { form?.SetDescription(description); form?.Refresh(); }
        public void CloseWaitForm()
        {
            if (form == null) return;
            form.Close();
            form.Dispose();
            form = null;
        }
        protected override void Dispose(bool disposing)
        {
            if (disposing) CloseWaitForm();
            base.Dispose(disposing);
        }
    }
}
