/*
 * Declares a 24-byte native-layout struct whose static Destroy passes its own pointer to
 * Module1.ggt.
 */
using GCApp;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[StructLayout(LayoutKind.Sequential, Size = 24)]
[NativeCppClass]
internal struct CGCLayerGroup
{
  private long data;

  [SpecialName]
  public unsafe static void Destroy(CGCLayerGroup* mthis)
  {
    Module1.ggt(mthis);
  }
}
