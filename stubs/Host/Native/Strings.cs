// Stand-in for the host editor's string resources (GetStringFromID): only the texts the plug-ins ask
// for by number. The CAD-XY merge ids (003 CadXY): frCadXY and the comments of CadXYLib's id table
// give different texts for the ids frCadXY shows (23784, 23785, 23862, 23865, 23872-23880, 23995,
// 23996); the dialog's own texts are used for those. The others follow CadXYLib's comments, their
// %n placeholders put in the order CadXYLib passes its values. Any other id gives "".
using System.Collections.Generic;

namespace WeldeNor
{
    public abstract partial class Gf
    {
        static readonly Dictionary<int, string> HostStrings = new Dictionary<int, string>
        {
            // frCadXY
            { 23784, "Top" },
            { 23785, "Bottom" },
            { 23862, "Compare CAD-XY Parts with %1!s! Parts" },
            { 23865, "Report centroid differences greater than" },
            { 23872, "Merge CAD-XY Parts with %1!s! Parts" },
            { 23873, "CAD-XY Layer" },
            { 23874, "Part Layer" },
            { 23875, "-Centroid-" },
            { 23876, "-Reference Designator-" },
            { 23877, "-Part Number-" },
            { 23878, "-Fiducial Number-" },
            { 23879, "-Orientation-" },
            { 23880, "-Package Name-" },
            { 23995, "OK" },
            { 23996, "Cancel" },
            // CadXYLib
            { 23868, "Merge error. Could not set parameters" },
            { 23881, "Could not create merge parts.. (error c386)" },
            { 23999, "Compare and/or merge summary: CAD-XY layer %1!s!, %2!s! layer %3!s!. Parts matched:" },
            { 27002, " (comparison only - edit was discarded)" },
            { 27007, " Edit aborted." },
            { 27008, "  Merge and/or edit summary: layer is now named %1!s!" },
            { 27005, "Missing %1!s! data.  %2!s! is missing." },
            { 27009, "centroids are off by %1!s! %2!s!" },
            { 27010, ": CAD part %1!s!, %2!s! part %3!s!" },
            { 27011, "There are %1!d! CAD parts within %2!s! part %3!s!" },
            { 27012, "; CAD part %1!s! was merged" },
            { 27013, "; CAD part %1!s! was matched" },
            { 27014, "; all of them are matched to other %1!s! parts" },
            { 27015, "There are no %1!s! parts near CAD part %2!s!" },
            { 27016, "Number of parts, not in CAD file, found in %2!s! data = %1!s!     " },
            { 27017, "Number of parts, not matched in CAD file, found in %2!s! data = %1!s!     " },
            { 27018, "All %1!s! parts have matching CAD parts " },
            { 27019, "Number of parts, not in the part data, found in CAD file = %1!s!          " },
            { 27020, "Number of CAD parts not matched with parts = %1!s!          " },
            { 27021, "All CAD parts have corresponding parts  " },
            { 27022, "Number of %2!s! parts with multiple CAD parts = %1!s!     " },
            { 27023, "All parts have unique matching CAD parts of %1!s! data  " },
            { 27024, "Number of parts whose centroids are off by more than %2!s! %3!s! = %1!s!     " },
            { 27025, "(Use Edit, Undo to get previous data)     " },
            { 27189, "Rotation value differs by %1!s! degrees" },
            { 27190, "Parts whose rotations differ = %1!s!     " },
        };
    }
}
