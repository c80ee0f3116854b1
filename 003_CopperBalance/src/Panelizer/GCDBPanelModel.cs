using System.Collections.Generic;
using System.IO;

namespace CopperBalance
{
    /// <summary>
    /// The panel optimisation model both panel forms serialise with XmlSerializer: the board, the
    /// nesting settings, the sub-panel and the panel list, each panel with its last result.
    /// </summary>
    public class GCDBPanelModel
    {
        public GCDBBoard dbBorad = new GCDBBoard();
        public GCDBSetting dbSetting = new GCDBSetting();
        public GCDBSubPanel dbSubPanel = new GCDBSubPanel();
        public List<GCDBPanel> dbPanels = new List<GCDBPanel>();

        /// <summary>
        /// Writes the results of the panels beside the model file (same name, .dat): one line per
        /// panel with a result, its name, sub-panel rows and columns and placements.
        /// </summary>
        public void SaveDatefile(string sFile)
        {
            using (StreamWriter sw = new StreamWriter(Path.ChangeExtension(sFile, ".dat")))
            {
                foreach (GCDBPanel pl in dbPanels)
                {
                    if (pl._Result == null || pl._Result._dps == null)
                        continue;
                    sw.WriteLine(pl._sName + "\t" + pl._Result._dbSubPanel._nRow + "\t" + pl._Result._dbSubPanel._nCol + "\t" + pl._Result._dps.Length);
                    foreach (WeldeNor.DPoint pt in pl._Result._dps)
                        sw.WriteLine("\t" + pt.x + "\t" + pt.y + "\t" + pt.dx + "\t" + pt.dy + "\t" + pt.direction);
                }
            }
        }
    }

    /// <summary>
    /// The board: shape 0 rectangle, 1 L, 2 round; size, the L's arm (_dW1, _dH1), the unit (a
    /// GCB_UNITS value) and the clearance (flex: the sheet border).
    /// </summary>
    public class GCDBBoard
    {
        public int _nShape;
        public int _nUnit;
        public int _LRot;
        public int _LPairMode;
        public double _dW;
        public double _dH;
        public double _dW1;
        public double _dH1;
        public double _dClr;
    }

    /// <summary>The nesting settings (rotations, genetic population and mutation, spacing, arc tolerance, modes).</summary>
    public class GCDBSetting
    {
        public short _nRotations = 4;
        public short _GAPoupaltion = 20;
        public short _GAMutate = 38;
        public double _dClr = 2;
        public double _ArcTol = 0.5;
        public int _importOpt;
        public int _windowOpt;
        public int _interlace = 1;
        public int _greedy;
        public int _greedyGA;
        public int _paironly;
        public int _doarray = 1;
    }

    /// <summary>
    /// A sub-panel: rows and columns of boards, the column (_dX) and row (_dy) spacing, the border
    /// round the boards (_dBX, _dBY) and the clearance between sub-panels on the panel.
    /// </summary>
    public class GCDBSubPanel
    {
        public int _nUnit;
        public int _nRow = 1;
        public int _nCol = 1;
        public double _dX;
        public double _dy;
        public double _dBX;
        public double _dBY;
        public double _dClr;
    }

    /// <summary>One panel of the list; _nUnit is the unit's name (inches, mm, mil, microns).</summary>
    public class GCDBPanel
    {
        public bool _bActive;
        public string _sName;
        public string _nUnit;
        public string _sComments;
        public double _dWidth;
        public double _dHeight;
        public double _dBorderX;
        public double _dBorderY;
        public double _dCost;
        public GCBPanelResult _Result;
    }

    /// <summary>
    /// A panel's layout: the board and sub-panel it was made for, and one DPoint per sub-panel
    /// (centre x, y; sub-panel size dx, dy; direction 0, or 90 when turned).
    /// </summary>
    public class GCBPanelResult
    {
        public GCDBBoard _dbBoard;
        public GCDBSubPanel _dbSubPanel;
        public WeldeNor.DPoint[] _dps;
    }

    /// <summary>A placement read from the nester's output: position and rotation in degrees.</summary>
    public class Loc
    {
        public float x;
        public float y;
        public float rot;

        public Loc(float x, float y, float rot)
        {
            this.x = x;
            this.y = y;
            this.rot = rot;
        }
    }
}

namespace GCPlugin
{
}
