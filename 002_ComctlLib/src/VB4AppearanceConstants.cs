/*
 * Names the flat (0) and 3D (1) appearance values, and FHidden on the enum and both members hides
 * them from type library browsers.
 */
namespace ComctlLib
{
  [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
  public enum VB4AppearanceConstants
  {
    [System.Runtime.InteropServices.TypeLibVar(System.Runtime.InteropServices.TypeLibVarFlags.FHidden)]
    vbFlat = 0,
    
    [System.Runtime.InteropServices.TypeLibVar(System.Runtime.InteropServices.TypeLibVarFlags.FHidden)]
    vb3D = 1,
  }
}
