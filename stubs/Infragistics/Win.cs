// Stands in for Infragistics' Windows Forms controls: the shared types of Infragistics.Win
// (appearances, UI elements, the label, the text editor object and the value list).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win
{
    public enum DefaultableBoolean { Default, True, False }
    public enum HAlign { Default, Left, Center, Right }
    public enum VAlign { Default, Top, Middle, Bottom }
    /// <summary>
    /// Only Default and Vertical are defined in this stub. Infragistics' GradientStyle has further
    /// values, such as Horizontal.
    /// </summary>
    public enum GradientStyle { Default, Vertical }
    public enum Alpha { Default, Opaque, Transparent, UseAlphaLevel }
    public enum AlphaBlendMode { Default, Disabled }
    /// <summary>
    /// Only Default and None are defined here. Infragistics' UIElementBorderStyle also has other
    /// styles, such as Solid.
    /// </summary>
    public enum UIElementBorderStyle { Default, None }
    public enum UltraLabelExStyle { Default, Office2003OutlookNavPaneGroupHeader }

    /// <summary>Colours, image and alignment of a control or of a part of one.</summary>
    public class Appearance : ISettingsHost
    {
        readonly Settings s = new Settings(PropertyCategories.AppearanceCollection);
        Settings ISettingsHost.S => s;
        internal event Action Changed { add => s.Changed += value; remove => s.Changed -= value; }

        public object Image { get => s.Get<object>(); set => s.Set(value); }
        public HAlign ImageHAlign { get => s.Get<HAlign>(); set => s.Set(value); }
        public Alpha ImageAlpha { get => s.Get<Alpha>(); set => s.Set(value); }
        public Color BackColor { get => s.Get<Color>(); set => s.Set(value); }
        public Color BackColor2 { get => s.Get<Color>(); set => s.Set(value); }
        public GradientStyle BackGradientStyle { get => s.Get<GradientStyle>(); set => s.Set(value); }
        public Alpha BackColorAlpha { get => s.Get<Alpha>(); set => s.Set(value); }
        public int AlphaLevel { get => s.Get<int>(); set => s.Set(value); }
        public Color ForeColor { get => s.Get<Color>(); set => s.Set(value); }
        public HAlign TextHAlign { get => s.Get<HAlign>(); set => s.Set(value); }
        public VAlign TextVAlign { get => s.Get<VAlign>(); set => s.Set(value); }
        public FontData FontData => s.Part<FontData>();

        internal Image ImageValue => Image as Image;

        internal ContentAlignment TextAlign => Align(TextHAlign, TextVAlign, ContentAlignment.MiddleLeft);

        internal static ContentAlignment Align(HAlign h, VAlign v, ContentAlignment def)
        {
            int col = h == HAlign.Left ? 0 : h == HAlign.Center ? 1 : h == HAlign.Right ? 2 : -1;
            int row = v == VAlign.Top ? 0 : v == VAlign.Middle ? 1 : v == VAlign.Bottom ? 2 : -1;
            int d = (int)Math.Log((int)def, 2);
            return (ContentAlignment)(1 << ((row < 0 ? d / 4 : row) * 4 + (col < 0 ? d % 4 : col)));
        }

        /// <summary>Puts the colours, image and text alignment on a plain control.</summary>
        internal static void ApplyTo(Appearance a, Control c)
        {
            if (a == null) return;
            if (!a.BackColor.IsEmpty) c.BackColor = a.BackColor;
            if (!a.ForeColor.IsEmpty) c.ForeColor = a.ForeColor;
            if (c is ButtonBase b)
            {
                b.Image = a.ImageValue;
                b.ImageAlign = Align(a.ImageHAlign, VAlign.Middle, ContentAlignment.MiddleLeft);
                b.TextImageRelation = a.ImageValue != null && a.ImageHAlign != HAlign.Center ? TextImageRelation.ImageBeforeText : TextImageRelation.Overlay;
            }
            if (c is Label l)
            {
                l.Image = a.ImageValue;
                l.ImageAlign = Align(a.ImageHAlign, VAlign.Middle, ContentAlignment.MiddleLeft);
                l.TextAlign = a.TextAlign;
            }
        }
    }

    public class FontData : ISettingsHost
    {
        readonly Settings s = new Settings(PropertyCategories.AppearanceCollection);
        Settings ISettingsHost.S => s;
        public DefaultableBoolean Bold { get => s.Get<DefaultableBoolean>(); set => s.Set(value); }
        public float SizeInPoints { get => s.Get<float>(); set => s.Set(value); }

        internal Font Font(Font baseFont)
        {
            return new Font(baseFont.FontFamily, SizeInPoints > 0 ? SizeInPoints : baseFont.SizeInPoints,
                Bold == DefaultableBoolean.True ? FontStyle.Bold : baseFont.Style);
        }
    }

    /// <summary>A painted part of a control; the grid makes them for row selectors and cells.</summary>
    public class UIElement
    {
        readonly object context;

        internal UIElement(UIElement parent, object context)
        {
            Parent = parent;
            this.context = context;
        }

        public UIElement Parent { get; }
        public List<UIElement> ChildElements { get; } = new List<UIElement>();
        public Rectangle Rect { get; set; }
        public Rectangle RectInsideBorders => Rectangle.Inflate(Rect, -1, -1);

        public virtual object GetContext(Type type)
        {
            for (UIElement e = this; e != null; e = e.Parent)
            {
                object found = e.FindContext(type);
                if (found != null) return found;
            }
            return null;
        }

        internal virtual object FindContext(Type type) => type.IsInstanceOfType(context) ? context : null;

        public UIElement GetAncestor(Type type)
        {
            for (UIElement e = Parent; e != null; e = e.Parent)
                if (type.IsInstanceOfType(e)) return e;
            return null;
        }
    }

    public class TextUIElement : UIElement
    {
        public TextUIElement(UIElement parent, string text) : base(parent, null)
        {
            Text = text;
        }

        public string Text { get; set; }
    }

    public class ImageUIElement : UIElement
    {
        public ImageUIElement(UIElement parent, Image image) : base(parent, image)
        {
        }
    }

    public class UIElementEventArgs : EventArgs
    {
        public UIElementEventArgs(UIElement element)
        {
            Element = element;
        }

        public UIElement Element { get; }
    }

    /// <summary>Lets code fill an element's children before the control makes its own.</summary>
    public interface IUIElementCreationFilter
    {
        void AfterCreateChildElements(UIElement parent);
        bool BeforeCreateChildElements(UIElement parent);
    }

    /// <summary>The text editor a grid column edits with; it holds its TextBox settings.</summary>
    public class EditorWithText
    {
        public TextBox TextBox { get; } = new TextBox();
    }

    public class ValueList
    {
        public ValueListItemsCollection ValueListItems { get; } = new ValueListItemsCollection();
    }

    /// <summary>The items of a value list: data value and display text.</summary>
    public class ValueListItemsCollection : List<KeyValuePair<object, string>>
    {
        /// <summary>
        /// Stores a plain pair of data value and display text and returns nothing. In Infragistics,
        /// Add(dataValue, displayText) creates a ValueListItem and returns it.
        /// </summary>
        public void Add(object dataValue, string displayText) => Add(new KeyValuePair<object, string>(dataValue, displayText));
    }

    /// <summary>A label drawn with its appearance: gradient background, colours, alignment.</summary>
    public class UltraLabelEx : Label
    {
        Appearance appearance;

        public Appearance Appearance
        {
            get => appearance;
            set
            {
                if (appearance != null) appearance.Changed -= Apply;
                appearance = value;
                if (appearance != null) appearance.Changed += Apply;
                Apply();
            }
        }

        public UltraLabelExStyle Style { get; set; }

        public new Size Padding
        {
            get => new Size(base.Padding.Left, base.Padding.Top);
            set => base.Padding = new System.Windows.Forms.Padding(value.Width, value.Height, value.Width, value.Height);
        }

        void Apply()
        {
            Appearance.ApplyTo(appearance, this);
            Invalidate();
        }

        protected override void OnPaintBackground(PaintEventArgs e)
        {
            if (appearance != null && appearance.BackGradientStyle == GradientStyle.Vertical && !appearance.BackColor2.IsEmpty && Height > 0)
            {
                using (var b = new LinearGradientBrush(ClientRectangle, appearance.BackColor, appearance.BackColor2, LinearGradientMode.Vertical))
                    e.Graphics.FillRectangle(b, ClientRectangle);
            }
            else base.OnPaintBackground(e);
        }
    }
}
