/*
 * Builds a PartPin for each pin of the parts on the first top part layer. Each pin's net comes
 * from the signal pad found at the pin's location. Choosing a part in lbPart fills cbPins from
 * shownPins. Choosing a pin lists the other pins on its net and the net's non-pin pads that lie
 * inside a solder-mask opening, and Track selects that net on its side's signal layers.
 * RefreshList, called from the constructor, sets the layer groups and PartPins that every handler
 * reads. shownPins stays in the same order as cbPins, so a combo index maps straight to a pin.
 */
using WeldeNor;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;

namespace WeldeNorHelper
{
    public class PartSide
    {
        public string Refdes;
        public BoardSide Side;

        public PartSide()
        { }

    }

    /// <summary>
    /// One pin of a placed part: its number, net number, side and location.
    /// </summary>
    public class PartPin
    {
       
        public int Pin;
        public int PinNet;
        public BoardSide Side;

        public string NetName
        {
            get
            {
                // Looked up from PinNet on each read, not stored.
                return GCExtensions.GetNetName(this.PinNet);
            }

        }

        /// <summary>
        /// Trimmed in the constructor; lbPart lists these values and matches them exactly.
        /// </summary>
        public string PartRefDes = ""; // Info String Showed 

        /// <summary>Where the pin is, as the host places it.</summary>
        public DPoint Location = new DPoint();


        /// <summary>
        /// A NetNum of 0 means no net; RefreshList passes 0 when no signal pad lies under the pin.
        /// </summary>
        public PartPin(Part p,  BoardSide s,    int PinNum = 0, int NetNum = 0)
        {
            PartRefDes = p.RefDes.Trim();
            Pin = PinNum;
            PinNet = NetNum;
            Side = s;

        }
    }


    /// <summary>
    /// Interaction logic for WindowPartPinNetExplorer.xaml
    /// </summary>
    public partial class WindowPartPinNetExplorer : Window
    {
        ELayerGroup lgPartsTop;
        ELayerGroup lgPartsBot;

        ELayerGroup lgSignalTop;
        ELayerGroup lgSignalBot;
        ELayerGroup lgSolderMaskTop;
        ELayerGroup lgSolderMaskBot;


        /// <summary>
        /// Every pin gathered by RefreshList, which clears and refills it.
        /// </summary>
        private List<PartPin> PartPins = new List<PartPin>();

        /// <summary>The pins cbPins lists, in its order.</summary>
        private List<PartPin> shownPins = new List<PartPin>();

        public WindowPartPinNetExplorer()
        {
            InitializeComponent();
            RefreshList();
        }

        private void lbPart_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // With no selection, refdes is null. No PartRefDes can be null, because the
            // constructor trims it, so shownPins comes out empty.
            string refdes = lbPart.SelectedItem as string;
            shownPins = PartPins.Where(pp => pp.PartRefDes == refdes).ToList();
            // Labels follow shownPins order; for example, pin 3 on GND reads "3 GND".
            cbPins.ItemsSource = shownPins.Select(pp => $"{pp.Pin} {pp.NetName}").ToList();
        }

        /// <summary>
        /// The chosen pin's net: the other part pins on it (Net Pins), and its signal pads that are
        /// no pin and lie in an opening of the solder mask of their side (Vias).
        /// </summary>
        private void cbPins_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            PartPin pin = SelectedPin();
            // A net of 0 or below means no pad was found under the pin, so both lists are emptied.
            if (pin == null || pin.PinNet <= 0)
            {
                cbNetPins.ItemsSource = null;
                cbOMVia.ItemsSource = null;
                return;
            }
            // The chosen pin itself is excluded by reference; the entries read as "U1.4".
            cbNetPins.ItemsSource = PartPins.Where(pp => pp.PinNet == pin.PinNet && pp != pin).Select(pp => $"{pp.PartRefDes}.{pp.Pin}").ToList();
            // The pin's side picks the signal and solder-mask groups to search.
            ELayerGroup signal = pin.Side == BoardSide.Bottom ? lgSignalBot : lgSignalTop;
            ELayerGroup mask = pin.Side == BoardSide.Bottom ? lgSolderMaskBot : lgSolderMaskTop;
            // A pad is listed when it is on the net, its extents hold no part pin location of any
            // net, and a mask pad lies at its centre. The 0.#### format keeps up to four decimals,
            // so 1.23456 becomes "1.2346".
            cbOMVia.ItemsSource = GCExtensions.GetLayerGroupEnumerator(signal).SelectMany(l => GCExtensions.GetPads(l))
                .Where(p => p.NetNum == pin.PinNet && !PartPins.Any(pp => Contains(p, pp.Location)) && PadAt(mask, p.X, p.Y) != null)
                .Select(p => $"{p.X:0.####}, {p.Y:0.####}").ToList();
        }

        /// <summary>Marks the chosen pin's net on the signal layers of its side and shows it.</summary>
        private void btnTrack_Click(object sender, RoutedEventArgs e)
        {
            PartPin pin = SelectedPin();
            if (pin == null || pin.PinNet <= 0)
                return;
            ELayerGroup signal = pin.Side == BoardSide.Bottom ? lgSignalBot : lgSignalTop;
            // Zooms to the selected pads only when SelectNetName returns true; the windows are
            // redrawn either way.
            if (signal.SelectNetName(pin.NetName, true, false))
                signal.ZoomSelectedPads(null);
            Gf.RedisplayAllWindows();
        }

        private PartPin SelectedPin()
        {
            // SelectedIndex is -1 when nothing is chosen; the bound check also rejects an index
            // past shownPins.
            return cbPins.SelectedIndex >= 0 && cbPins.SelectedIndex < shownPins.Count ? shownPins[cbPins.SelectedIndex] : null;
        }

        private static bool Contains(Pad p, DPoint pt)
        {
            ERect r = p.GetPadExtents();
            // Bounds are inclusive, so a point on an edge counts. For extents x 0..2 and y 0..1,
            // the point (2,1) is inside.
            return pt.x >= r.xMin && pt.x <= r.xMax && pt.y >= r.yMin && pt.y <= r.yMax;
        }

        /// <summary>The first pad of the group's layers whose extents hold the point; null when none.</summary>
        private static Pad PadAt(ELayerGroup lg, double x, double y)
        {
            // Layers are searched in enumerator order and pads in the order GetPads returns them,
            // so overlapping pads resolve to the first one found.
            return GCExtensions.GetLayerGroupEnumerator(lg).SelectMany(l => GCExtensions.GetPads(l)).FirstOrDefault(p => Contains(p, new DPoint(x, y)));
        }






        /// <summary>
        /// The layer groups must be built before the pin loop, because PadAt reads lgSignalTop and
        /// lgSignalBot.
        /// </summary>
        public void RefreshList()
        {
            PartPins.Clear();

            //  Collect All Part Layers in Top and Bottom
            LayerGroupTokenBuilder lgb = new LayerGroupTokenBuilder();

            lgb.Clear();
            lgb.AddRange(new LayerGroupToken[] { LayerGroupToken.Parts, LayerGroupToken.Top });
            // The Parts and Top tokens are combined by ToStringAND, and GetFirstPartLayerInLG
            // narrows the result to one part layer.
            lgPartsTop = GetFirstPartLayerInLG(new ELayerGroup(lgb.ToStringAND()));

            lgb.Clear();
            lgb.AddRange(new LayerGroupToken[] { LayerGroupToken.Parts, LayerGroupToken.Bottom });
            lgPartsBot = GetFirstPartLayerInLG(new ELayerGroup(lgb.ToStringAND()));


            lgb.Clear();
            lgb.AddRange(new LayerGroupToken[] { LayerGroupToken.Metal, LayerGroupToken.Top });
            lgSignalTop = new ELayerGroup(lgb.ToStringAND());

            lgb.Clear();
            lgb.AddRange(new LayerGroupToken[] { LayerGroupToken.Metal, LayerGroupToken.Bottom });
            lgSignalBot = new ELayerGroup(lgb.ToStringAND());


            lgb.Clear();
            lgb.AddRange(new LayerGroupToken[] { LayerGroupToken.Solder, LayerGroupToken.Top });
            lgSolderMaskTop = new ELayerGroup(lgb.ToStringAND());

            lgb.Clear();
            lgb.AddRange(new LayerGroupToken[] { LayerGroupToken.Solder, LayerGroupToken.Bottom });
            lgSolderMaskBot = new ELayerGroup(lgb.ToStringAND());

            PartPins.Clear();
            // Only the top part group is read; when it has no part layer, no pins are added and
            // lbPart ends up empty.
            if (lgPartsTop.Count > 0)
            {
                IEnumerable<Part> lstpartTop = GCExtensions.GetParts(GCExtensions.GetFirstLayer(lgPartsTop));
                BoardSide boardside = GCExtensions.GetBoardSide(GCExtensions.GetPhysicalLayer(GCExtensions.GetFirstLayer(lgPartsTop)));
                foreach (Part p in lstpartTop)
                {
                    // Pins are numbered 1 through PackageNumPins inclusive.
                    for (int i = 1; i <= p.PackageNumPins; i++)
                    {
                        // The pin's net is the net of the signal pad at the pin's place.
                        DPoint at = p.GetPartPinLocation(i);
                        // The signal pad found at the pin's location supplies its net.
                        Pad pad = PadAt(boardside == BoardSide.Bottom ? lgSignalBot : lgSignalTop, at.x, at.y);
                        PartPins.Add(new PartPin(p, boardside, i, pad != null ? pad.NetNum : 0) { Location = at });

                    }
                }

            }
            // Distinct keeps first-seen order, so parts appear in the order GetParts returned
            // them.
            lbPart.ItemsSource = PartPins.Select(pp => pp.PartRefDes).Distinct().ToList();
        }



        /// <summary>
        /// Returns an empty group when no layer qualifies, which makes the Count check in
        /// RefreshList fail; otherwise it returns the first part layer found.
        /// </summary>
        private ELayerGroup GetFirstPartLayerInLG(ELayerGroup part)
        {
            ELayerGroup lgRet = new ELayerGroup();
            foreach (EDatalayer datalayer in GCExtensions.GetLayerGroupEnumerator(part))
            {
                if (datalayer.IsPartLayer())
                {
                    lgRet = new ELayerGroup(datalayer.LayerGroupText);
                    break;
                }
            }

            return lgRet;




        }






    }
}
