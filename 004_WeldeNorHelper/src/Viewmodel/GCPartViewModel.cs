/*
 * Collects parts from a top and a bottom part layer group into an observable list, for a view to
 * bind to. The layer groups either come from layer-pick dialogs shown by the parameterless
 * constructor, or are passed in. LoadParts clears the list and errors and then refills them from
 * the top group followed by the bottom group. A null group adds an error message instead of any
 * parts.
 */
using System;
using System.Collections.ObjectModel;
using System.Text;
using WeldeNor;

namespace WeldeNorHelper.Viewmodel
{
   public class GCPartViewModel
   {
      public ObservableCollection<GCPart> PartItems { get; private set; } = new ObservableCollection<GCPart>();
      private void AddErrorMsg(string serr) => sbError.AppendLine(serr);

      private ELayerGroup lgTopPart;
      private ELayerGroup lgBotPart;

      private StringBuilder sbError = new StringBuilder();

      public GCPartViewModel()
      {
         // One builder is reused for both groups, so it must be cleared between them. Otherwise
         // the bottom group would also carry the TOPPART token.
         var lgb = new LayerGroupTokenBuilder();

         lgb.Add(LayerGroupToken.lgBOARD);
         lgb.Add(LayerGroupToken.lgREMOVE_TAGGED_ITEMS);
         lgb.Add(LayerGroupToken.lgTOPPART);

         lgTopPart = new ELayerGroup(lgb.ToStringAND());
         // Shows a layer-pick dialog during construction, so creating this object prompts the user
         // twice, first for top layers and then for bottom layers.
         lgTopPart.SetFromUserLayerPickDialog("Select Top Part Layers");

         lgb.Clear();
         lgb.Add(LayerGroupToken.lgBOARD);
         lgb.Add(LayerGroupToken.lgREMOVE_TAGGED_ITEMS);
         lgb.Add(LayerGroupToken.lgBOTPART);

         lgBotPart = new ELayerGroup(lgb.ToStringAND());
         lgBotPart.SetFromUserLayerPickDialog("Select Bot Part Layers");
      }

      public GCPartViewModel(ELayerGroup TopPartLayers, ELayerGroup BotPartLayers)
      {
         this.lgTopPart = TopPartLayers;
         this.lgBotPart = BotPartLayers;
      }

      /// <summary>
      /// Errors and PartItems are reset on each load.
      /// </summary>
      public void LoadParts(Func<Part, bool> filter)
      {
         sbError.Clear();
         PartItems.Clear();
         extractParts(lgTopPart, filter);
         extractParts(lgBotPart, filter);
      }

      /// <summary>
      /// The filter is passed through to GetParts, and only part layers are read.
      /// </summary>
      private void extractParts(ELayerGroup lg, Func<Part, bool> filter = null)
      {
         if (lg != null)
         {
            foreach (var p in lg.GetLayerGroupEnumerator())
            {
               if (p.IsPartLayer())
               {
                  foreach (var px in p.GetParts(filter))
                  {
                     this.PartItems.Add(px.GetGCPart());
                  }
               }
            }
         }
         else AddErrorMsg("extractParts lg is null!");
      }

      /// <summary>
      /// Selecting an item moves to its reference-designator location through GCPart.
      /// </summary>
      public void ListSelectionChanged(GCPart part)
      {
         part.GotoPartrefDesLocation();
      }

      public void JumpToPartRefdesLocation(GCPart part)
      {
         // Jumps by reference designator alone, passing pin 0.
         Gf.JumpPart(part.Refdes, 0);
      }
   }
}
