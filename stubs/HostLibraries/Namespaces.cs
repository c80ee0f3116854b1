// Stand-in for the host program's own .NET libraries (Gerber.FilterEng, Gerber.CustomCmd, GCApp),
// which 003's CadXY/CadXYLib.cs names in using lines only and calls nothing from. Not shipped with
// the project; these empty namespaces let those using lines compile.
namespace Gerber.FilterEng { }
namespace Gerber.CustomCmd { }
namespace GCApp { }
