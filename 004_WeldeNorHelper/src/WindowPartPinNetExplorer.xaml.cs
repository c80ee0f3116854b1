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

    public class PartPin
    {
       
        public int Pin;
        public int PinNet;
        public BoardSide Side;

        public string NetName
        {
            get
            {
                // Looked up on every read, so the name follows the current state of the net.
                return GCExtensions.GetNetName(this.PinNet);
            }

        }

        public string PartRefDes = ""; // Info String Showed 


        /// <summary>
        /// Pin and net default to 0; p must not be null, since its RefDes is read at once.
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


        private List<PartPin> PartPins = new List<PartPin>();

        public WindowPartPinNetExplorer()
        {
            InitializeComponent();
            RefreshList();
        }

        private void lbPart_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            string refdes = lbPart.SelectedItem as string;
            cbPins.ItemsSource = PartPins.Where(pp => pp.PartRefDes == refdes).Select(pp => $"{pp.Pin} {pp.NetName}").ToList();
        }






        public void RefreshList()
        {
            // PartPins stays empty until pins are added, so any earlier list is dropped.
            PartPins.Clear();

            //  Collect All Part Layers in Top and Bottom
            LayerGroupTokenBuilder lgb = new LayerGroupTokenBuilder();

            lgb.Clear();
            lgb.AddRange(new LayerGroupToken[] { LayerGroupToken.Parts, LayerGroupToken.Top });
            // Parts layer groups are narrowed to the first part layer, so only one layer per side
            // is read.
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
            // If no top parts layer exists, the list stays empty; bottom parts are not collected
            // here.
            if (lgPartsTop.Count > 0)
            {
                IEnumerable<Part> lstpartTop = GCExtensions.GetParts(GCExtensions.GetFirstLayer(lgPartsTop));
                BoardSide boardside = GCExtensions.GetBoardSide(GCExtensions.GetPhysicalLayer(GCExtensions.GetFirstLayer(lgPartsTop)));
                foreach (Part p in lstpartTop)
                {
                    // Pin numbers are 1-based, so a part with PackageNumPins 4 yields pins 1 to 4;
                    // with 0 pins the loop does not run.
                    for (int i = 1; i <= p.PackageNumPins; i++)
                    {
                        PartPins.Add(new PartPin(p, boardside, i));
                        p.GetPartPinLocation(i);

                    }
                }

            }
            lbPart.ItemsSource = PartPins.Select(pp => pp.PartRefDes).Distinct().ToList();
        }



        /// <summary>
        /// Returns an empty group, not null, when no layer in the group is a part layer, so callers
        /// can test Count.
        /// </summary>
        private ELayerGroup GetFirstPartLayerInLG(ELayerGroup part)
        {
            ELayerGroup lgRet = new ELayerGroup();
            foreach (EDatalayer datalayer in GCExtensions.GetLayerGroupEnumerator(part))
            {
                if (datalayer.IsPartLayer())
                {
                    lgRet = new ELayerGroup(datalayer.LayerGroupText);
                    // Stops at the first match; layer order in the group decides which side layer
                    // is used.
                    break;
                }
            }

            return lgRet;




        }






    }
}
