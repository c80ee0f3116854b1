// Stand-in for Telerik's RadCarousel (Telerik.WinControls.UI): instead of turning its items along a
// 3-D path it shows the selected item (its image, else its text) and steps to the previous or next
// item on a click in its left or right half. Setting SelectedIndex raises SelectedIndexChanged and
// SelectedItemChanged, as uInsertTab expects. The path, easing and fading settings are only held.
// The root element type (RadElement) is RadPageView.cs's.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Telerik.WinControls
{
    public enum RadEasingType { Linear, InQuad, OutQuad, InOutQuad }

    public enum DisplayStyle { None, Text, Image, ImageAndText }

    public enum ElementVisibility { Visible, Hidden, Collapsed }

    public enum RadAutoSizeMode { Auto, FitToAvailableSize, WrapAroundChildren }

    /// <summary>An element that can stand in a control's item list: the values the designer sets.</summary>
    public class RadItem : UI.RadElement
    {
        public string Name { get; set; }
        public DisplayStyle DisplayStyle { get; set; }
        public Image Image { get; set; }
        public ContentAlignment ImageAlignment { get; set; }
        public Color ForeColor { get; set; }
        public ElementVisibility Visibility { get; set; }
        public bool AutoSize { get; set; }
        public RadAutoSizeMode AutoSizeMode { get; set; }
        public bool StretchHorizontally { get; set; }
        public bool StretchVertically { get; set; }
        public double Opacity { get; set; } = 1;
    }
}

namespace Telerik.WinControls.UI
{
    public enum OpacityChangeConditions { None, SelectedIndex, ZIndex, HalfWay }

    public struct Point3D
    {
        public double X, Y, Z;

        public Point3D(double x, double y, double z)
        {
            X = x; Y = y; Z = z;
        }
    }

    public class CarouselBezierPath
    {
        public Point3D FirstPoint { get; set; }
        public Point3D CtrlPoint1 { get; set; }
        public Point3D CtrlPoint2 { get; set; }
        public Point3D LastPoint { get; set; }
        public double ZScale { get; set; }
    }

    public class RadCarouselElement : RadElement
    {
        public Padding Padding { get; set; }
        public bool RightToLeft { get; set; }
    }

    public class RadImageButtonElement : RadItem
    {
        public int ImageIndexClicked { get; set; }
        public int ImageIndexHovered { get; set; }
    }

    public class RadCarousel : Control, ISupportInitialize
    {
        public RadCarousel()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }

        public List<RadItem> Items { get; } = new List<RadItem>();
        /// <summary>
        /// RootElement is a fresh element that the carousel element does not hang under, and
        /// GetChildAt ignores its index and always gives CarouselElement, unlike Telerik, where
        /// GetChildAt(i) gives the root element's child at i.
        /// </summary>
        public RadElement RootElement { get; } = new RadElement();
        public RadCarouselElement CarouselElement { get; } = new RadCarouselElement();
        public CarouselBezierPath CarouselPath { get; set; }
        public int AnimationDelay { get; set; }
        public int AnimationFrames { get; set; }
        public RadEasingType EasingType { get; set; }
        public double ItemReflectionPercentage { get; set; }
        public double MinFadeOpacity { get; set; }
        public OpacityChangeConditions OpacityChangeCondition { get; set; }

        public event EventHandler SelectedIndexChanged;
        public event EventHandler SelectedItemChanged;

        /// <summary>The element tree's first child: the carousel element.</summary>
        public RadElement GetChildAt(int index) => CarouselElement;

        /// <summary>-1 with no item selected; a value outside the items selects none.</summary>
        public int SelectedIndex
        {
            get => selected;
            set
            {
                if (value < -1 || value >= Items.Count) value = -1;
                if (value == selected) return;
                selected = value;
                Invalidate();
                SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
                SelectedItemChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public RadItem SelectedItem => selected >= 0 ? Items[selected] : null;

        int selected = -1;

        public void BeginInit() { }

        public void EndInit() { }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            if (Items.Count == 0) return;
            int step = e.X < Width / 2 ? -1 : 1;
            SelectedIndex = ((selected < 0 ? 0 : selected) + step + Items.Count) % Items.Count;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            RadItem item = SelectedItem;
            if (item == null) return;
            Color color = item.ForeColor.IsEmpty ? ForeColor : item.ForeColor;
            if (item.Image != null)
            {
                var r = ClientRectangle;
                double k = Math.Min(1.0, Math.Min((double)r.Width / item.Image.Width, (double)r.Height / item.Image.Height));
                int w = (int)(item.Image.Width * k), h = (int)(item.Image.Height * k);
                e.Graphics.DrawImage(item.Image, (r.Width - w) / 2, (r.Height - h) / 2, w, h);
            }
            else
            {
                TextRenderer.DrawText(e.Graphics, item.Text ?? item.Name, Font, ClientRectangle, color,
                    TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak);
            }
            // These arrows are only drawn: a click anywhere in a half steps. Telerik's carousel
            // steps from its own previous and next button elements instead.
            TextRenderer.DrawText(e.Graphics, "<", Font, new Rectangle(0, 0, 16, Height), color, TextFormatFlags.VerticalCenter);
            TextRenderer.DrawText(e.Graphics, ">", Font, new Rectangle(Width - 16, 0, 16, Height), color, TextFormatFlags.VerticalCenter);
        }
    }
}
