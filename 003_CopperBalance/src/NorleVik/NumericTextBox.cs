namespace CopperBalance.NorleVik
{
    /// <summary>The flex form's name for the panel forms' numeric text box.</summary>
    public class NumericTextBox : CopperBalance.Panelizer.NumericTextBox
    {
    }
}
