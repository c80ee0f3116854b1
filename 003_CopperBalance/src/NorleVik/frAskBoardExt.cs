namespace CopperBalance.NorleVik
{
    /// <summary>
    /// The flex form's job board dialog: the rigid one, also handing back the outline layer's group
    /// text (_slyr) and whether the job's bed extent becomes the sheet (_bUseBedExtentForPanel).
    /// </summary>
    public class frAskBoardExt : CopperBalance.Panelizer.frAskBoardExt
    {
        public string _slyr;
        public bool _bUseBedExtentForPanel;

        public frAskBoardExt()
        {
            ckBedExtent.Visible = true;
        }

        protected override void OnBoardChosen()
        {
            _slyr = _lyr.LayerGroupText;
            _bUseBedExtentForPanel = ckBedExtent.Checked;
        }
    }
}
