/*
 * Holds a PatternName, a ReplacementAper number and a starting GCB_ROTATION, all public fields
 * filled by the constructor.
 */
namespace WeldeNor
{
public class Scan_pattern
{
    public string PatternName;
    public int ReplacementAper;
    public GCB_ROTATION StartingRotation;

    public Scan_pattern(string sPatternName, int nReplacementAper, GCB_ROTATION nStartingRotation)
    {
        PatternName = sPatternName;
        ReplacementAper = nReplacementAper;
        StartingRotation = nStartingRotation;
    }
}
}
