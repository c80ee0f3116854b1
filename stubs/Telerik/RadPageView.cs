// Stand-in for Telerik UI for WinForms (Telerik.WinControls.UI.RadPageView, RadPageViewPage and the
// Office2007Black theme), which no package serves: only the members the designers call. The page
// view stacks its pages: one header strip per page (the page's Text), the selected page's controls
// shown below its header; a click on a header selects that page.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Telerik.WinControls.UI
{
    public enum PageViewMode { Strip, Stack, Outlook, ExplorerBar, Backstage }

    public enum PageViewItemSizeMode { Individual, EqualWidth, EqualHeight, EqualSize }

    /// <summary>The element tree's root: the appearance values the designer sets, kept and not drawn.</summary>
    public class RadElement
    {
        public string AccessibleDescription { get; set; }
        public string AccessibleName { get; set; }
        public ContentAlignment Alignment { get; set; }
        public float AngleTransform { get; set; }
        public Rectangle ControlBounds { get; set; }
        public bool FlipText { get; set; }
        public Padding Margin { get; set; }
        public string Text { get; set; }
        public Orientation TextOrientation { get; set; }
    }

    public class RadPageViewPage : Panel
    {
        public SizeF ItemSize { get; set; } = new SizeF(100, 24);
    }

    public class RadPageView : Control, ISupportInitialize
    {
        private readonly List<RadPageViewPage> _pages = new List<RadPageViewPage>();
        private RadPageViewPage _selected;

        public RadPageView()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }

        public RadElement RootElement { get; } = new RadElement();
        /// <summary>
        /// Held only: the layout always stacks headers and pages, unlike Telerik, whose default
        /// Strip mode shows the page headers as a row of tabs.
        /// </summary>
        public PageViewMode ViewMode { get; set; } = PageViewMode.Strip;
        public PageViewItemSizeMode ItemSizeMode { get; set; }
        public string ThemeName { get; set; }
        public RadPageViewPage DefaultPage { get; set; }
        /// <summary>
        /// A page added to this plain list is not made a child control, so it is never laid out or
        /// shown; only Controls.Add registers a page here, whereas Telerik's Pages.Add also adds
        /// the page to the view.
        /// </summary>
        public IList<RadPageViewPage> Pages => _pages;

        public RadPageViewPage SelectedPage
        {
            get { return _selected; }
            // No SelectedPageChanged event is raised, unlike Telerik's page view.
            set { _selected = value; PerformLayout(); Invalidate(); }
        }

        public void BeginInit() { }
        public void EndInit() { }

        private int HeaderHeight(RadPageViewPage p) => Math.Max(20, (int)p.ItemSize.Height);

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is RadPageViewPage p && !_pages.Contains(p))
            {
                _pages.Add(p);
                if (_selected == null) _selected = p;
            }
        }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            int headers = 0;
            foreach (RadPageViewPage p in _pages) headers += HeaderHeight(p);
            int y = 0;
            foreach (RadPageViewPage p in _pages)
            {
                y += HeaderHeight(p);
                if (p == _selected)
                {
                    int h = Math.Max(0, ClientSize.Height - headers);
                    p.SetBounds(0, y, ClientSize.Width, h);
                    p.Visible = true;
                    y += h;
                }
                else
                    p.Visible = false;
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int y = 0;
            foreach (RadPageViewPage p in _pages)
            {
                Rectangle r = new Rectangle(0, y, ClientSize.Width - 1, HeaderHeight(p) - 1);
                e.Graphics.FillRectangle(p == _selected ? SystemBrushes.ControlLight : SystemBrushes.Control, r);
                e.Graphics.DrawRectangle(SystemPens.ControlDark, r);
                TextRenderer.DrawText(e.Graphics, p.Text, Font, r, ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
                y += HeaderHeight(p) + (p == _selected ? p.Height : 0);
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            int y = 0;
            foreach (RadPageViewPage p in _pages)
            {
                if (e.Y >= y && e.Y < y + HeaderHeight(p))
                {
                    SelectedPage = p;
                    return;
                }
                y += HeaderHeight(p) + (p == _selected ? p.Height : 0);
            }
        }
    }
}

namespace Telerik.WinControls.Themes
{
    /// <summary>The theme component: a name only.</summary>
    public class Office2007BlackTheme : Component
    {
        /// <summary>
        /// Only the name is held: no theme is loaded, and the ThemeName set on the page view is
        /// never used in drawing.
        /// </summary>
        public string ThemeName => "Office2007Black";
    }
}
